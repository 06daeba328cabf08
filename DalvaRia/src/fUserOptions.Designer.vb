<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fUserOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbpOptions As System.Windows.Forms.TabPage
    Friend WithEvents CUserOptionsUserInterface As SolsaRia.cUserOptionsPanel
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuResetCash As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetBest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetStats As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbpOptions = New System.Windows.Forms.TabPage
        Me.btnOptionDefaults = New System.Windows.Forms.Button
        Me.CUserOptionsUserInterface = New SolsaRia.cUserOptionsPanel
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuResetCash = New System.Windows.Forms.MenuItem
        Me.mnuResetBest = New System.Windows.Forms.MenuItem
        Me.mnuResetStats = New System.Windows.Forms.MenuItem
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.TabControl1.SuspendLayout()
        Me.tbpOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbpOptions)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 294)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabStop = False
        '
        'tbpOptions
        '
        Me.tbpOptions.Controls.Add(Me.btnOptionDefaults)
        Me.tbpOptions.Controls.Add(Me.CUserOptionsUserInterface)
        Me.tbpOptions.Location = New System.Drawing.Point(0, 0)
        Me.tbpOptions.Name = "tbpOptions"
        Me.tbpOptions.Size = New System.Drawing.Size(240, 271)
        Me.tbpOptions.Text = "Options"
        '
        'btnOptionDefaults
        '
        Me.btnOptionDefaults.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnOptionDefaults.Location = New System.Drawing.Point(142, 243)
        Me.btnOptionDefaults.Name = "btnOptionDefaults"
        Me.btnOptionDefaults.Size = New System.Drawing.Size(91, 20)
        Me.btnOptionDefaults.TabIndex = 4
        Me.btnOptionDefaults.Text = "Defaults"
        '
        'CUserOptionsUserInterface
        '
        Me.CUserOptionsUserInterface.Location = New System.Drawing.Point(7, 48)
        Me.CUserOptionsUserInterface.Name = "CUserOptionsUserInterface"
        Me.CUserOptionsUserInterface.Size = New System.Drawing.Size(226, 159)
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.Add(Me.mnuResetCash)
        Me.ContextMenu1.MenuItems.Add(Me.mnuResetBest)
        Me.ContextMenu1.MenuItems.Add(Me.mnuResetStats)
        '
        'mnuResetCash
        '
        Me.mnuResetCash.Text = "Reset Cash"
        '
        'mnuResetBest
        '
        Me.mnuResetBest.Text = "Reset Best"
        '
        'mnuResetStats
        '
        Me.mnuResetStats.Text = "Reset Stats"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Player"
        Me.ColumnHeader1.Width = 56
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Cash"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 40
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Dealt"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 34
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Won"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 34
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Fold"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 32
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Most"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 40
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Least"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 40
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Best Hand"
        Me.ColumnHeader8.Width = 0
        '
        'fUserOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.TabControl1)
        Me.KeyPreview = True
        Me.Name = "fUserOptions"
        Me.Text = "fUserOptions"
        Me.TabControl1.ResumeLayout(False)
        Me.tbpOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOptionDefaults As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
End Class
