<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPoker
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuCheat = New System.Windows.Forms.MenuItem
        Me.mnuCheatShowAllCards = New System.Windows.Forms.MenuItem
        Me.mnuCheatShowHandValues = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuCheatDisplayCurrentHands = New System.Windows.Forms.MenuItem
        Me.mnuWin = New System.Windows.Forms.MenuItem
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuSpeedZippy = New System.Windows.Forms.MenuItem
        Me.mnuSpeedFast = New System.Windows.Forms.MenuItem
        Me.mnuSpeedMedium = New System.Windows.Forms.MenuItem
        Me.mnuSpeedSlow = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuQuickOnFold = New System.Windows.Forms.MenuItem
        Me.mnuSkipOnFold = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuShowHint = New System.Windows.Forms.MenuItem
        Me.lblName = New System.Windows.Forms.Label
        Me.lblStat = New System.Windows.Forms.Label
        Me.CTable1 = New cTable
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuFile)
        '
        'mnuFile
        '
        Me.mnuFile.MenuItems.Add(Me.mnuCheat)
        Me.mnuFile.Text = "File"
        '
        'mnuCheat
        '
        Me.mnuCheat.MenuItems.Add(Me.mnuCheatShowAllCards)
        Me.mnuCheat.MenuItems.Add(Me.mnuCheatShowHandValues)
        Me.mnuCheat.MenuItems.Add(Me.MenuItem4)
        Me.mnuCheat.MenuItems.Add(Me.mnuCheatDisplayCurrentHands)
        Me.mnuCheat.MenuItems.Add(Me.mnuWin)
        Me.mnuCheat.Text = "Cheat"
        '
        'mnuCheatShowAllCards
        '
        Me.mnuCheatShowAllCards.Text = "Show all cards"
        '
        'mnuCheatShowHandValues
        '
        Me.mnuCheatShowHandValues.Text = "Show hand values"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "-"
        '
        'mnuCheatDisplayCurrentHands
        '
        Me.mnuCheatDisplayCurrentHands.Text = "Display current hands ..."
        '
        'mnuWin
        '
        Me.mnuWin.Text = "Prepare to Win"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.Add(Me.mnuSpeedZippy)
        Me.ContextMenu1.MenuItems.Add(Me.mnuSpeedFast)
        Me.ContextMenu1.MenuItems.Add(Me.mnuSpeedMedium)
        Me.ContextMenu1.MenuItems.Add(Me.mnuSpeedSlow)
        Me.ContextMenu1.MenuItems.Add(Me.MenuItem1)
        Me.ContextMenu1.MenuItems.Add(Me.mnuQuickOnFold)
        Me.ContextMenu1.MenuItems.Add(Me.mnuSkipOnFold)
        Me.ContextMenu1.MenuItems.Add(Me.MenuItem2)
        Me.ContextMenu1.MenuItems.Add(Me.mnuShowHint)
        '
        'mnuSpeedZippy
        '
        Me.mnuSpeedZippy.Text = "Zippy"
        '
        'mnuSpeedFast
        '
        Me.mnuSpeedFast.Text = "Fast"
        '
        'mnuSpeedMedium
        '
        Me.mnuSpeedMedium.Text = "Medium"
        '
        'mnuSpeedSlow
        '
        Me.mnuSpeedSlow.Text = "Slow"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "-"
        '
        'mnuQuickOnFold
        '
        Me.mnuQuickOnFold.Text = "Quick on Fold"
        '
        'mnuSkipOnFold
        '
        Me.mnuSkipOnFold.Text = "Skip on Fold"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "-"
        '
        'mnuShowHint
        '
        Me.mnuShowHint.Text = "Show Hint"
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblName.Location = New System.Drawing.Point(3, 5)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(120, 20)
        Me.lblName.Text = "lblName"
        '
        'lblStat
        '
        Me.lblStat.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblStat.Location = New System.Drawing.Point(92, 0)
        Me.lblStat.Name = "lblStat"
        Me.lblStat.Size = New System.Drawing.Size(145, 28)
        Me.lblStat.Text = "lblStat"
        Me.lblStat.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CTable1
        '
        Me.CTable1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTable1.Location = New System.Drawing.Point(3, 25)
        Me.CTable1.Name = "CTable1"
        Me.CTable1.Size = New System.Drawing.Size(234, 242)
        '
        'fPoker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.CTable1)
        Me.Controls.Add(Me.lblStat)
        Me.Controls.Add(Me.lblName)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "fPoker"
        Me.Text = "DalvaRia"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents CTable1 As cTable
    Friend WithEvents mnuCheat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCheatShowHandValues As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCheatDisplayCurrentHands As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSpeedFast As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeedMedium As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeedSlow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuickOnFold As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSkipOnFold As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeedZippy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCheatShowAllCards As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowHint As System.Windows.Forms.MenuItem
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents mnuWin As System.Windows.Forms.MenuItem
    Friend WithEvents lblStat As System.Windows.Forms.Label

End Class
