<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fNewGame
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents CUserOptionsNewGame As SolsaRia.cUserOptionsPanel
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOK As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuCancel = New System.Windows.Forms.MenuItem
        Me.mnuOK = New System.Windows.Forms.MenuItem
        Me.CUserOptionsNewGame = New SolsaRia.cUserOptionsPanel
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuCancel)
        Me.mainMenu1.MenuItems.Add(Me.mnuOK)
        '
        'mnuCancel
        '
        Me.mnuCancel.Text = "Cancel"
        '
        'mnuOK
        '
        Me.mnuOK.Text = "OK"
        '
        'CUserOptionsNewGame
        '
        Me.CUserOptionsNewGame.Location = New System.Drawing.Point(7, 88)
        Me.CUserOptionsNewGame.Name = "CUserOptionsNewGame"
        Me.CUserOptionsNewGame.Size = New System.Drawing.Size(226, 93)
        '
        'fNewGame
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.CUserOptionsNewGame)
        Me.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "fNewGame"
        Me.Text = "New Game"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
