<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fInfo
    Inherits System.Windows.Forms.Form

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblHOFStartMoney = New System.Windows.Forms.Label
        Me.tbHOF = New System.Windows.Forms.TabPage
        Me.lvHOF = New System.Windows.Forms.ListView
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.UcAbout1 = New SolsaRia.ucAbout
        Me.tbHelp = New System.Windows.Forms.TabPage
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.tbpAbout = New System.Windows.Forms.TabPage
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Player = New System.Windows.Forms.ColumnHeader
        Me.btnResetAllPlayers = New System.Windows.Forms.Button
        Me.lvStandings = New System.Windows.Forms.ListView
        Me.Cash = New System.Windows.Forms.ColumnHeader
        Me.HandsDealt = New System.Windows.Forms.ColumnHeader
        Me.HandsWon = New System.Windows.Forms.ColumnHeader
        Me.HandsFolded = New System.Windows.Forms.ColumnHeader
        Me.MostCash = New System.Windows.Forms.ColumnHeader
        Me.LeastCash = New System.Windows.Forms.ColumnHeader
        Me.BestHand = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuResetCash = New System.Windows.Forms.MenuItem
        Me.mnuResetBest = New System.Windows.Forms.MenuItem
        Me.mnuResetStats = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbStandings = New System.Windows.Forms.TabPage
        Me.btnGraphs = New System.Windows.Forms.Button
        Me.btnResetStats = New System.Windows.Forms.Button
        Me.lblStats = New System.Windows.Forms.Label
        Me.btnClearHOF = New System.Windows.Forms.Button
        Me.tbHOF.SuspendLayout()
        Me.tbHelp.SuspendLayout()
        Me.tbpAbout.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbStandings.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 20)
        Me.Label1.Text = "Hall of Fame"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHOFStartMoney
        '
        Me.lblHOFStartMoney.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHOFStartMoney.Font = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblHOFStartMoney.Location = New System.Drawing.Point(0, 20)
        Me.lblHOFStartMoney.Name = "lblHOFStartMoney"
        Me.lblHOFStartMoney.Size = New System.Drawing.Size(240, 20)
        Me.lblHOFStartMoney.Text = "Start Money = 1000"
        Me.lblHOFStartMoney.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tbHOF
        '
        Me.tbHOF.Controls.Add(Me.btnClearHOF)
        Me.tbHOF.Controls.Add(Me.lblHOFStartMoney)
        Me.tbHOF.Controls.Add(Me.Label1)
        Me.tbHOF.Controls.Add(Me.lvHOF)
        Me.tbHOF.Location = New System.Drawing.Point(0, 0)
        Me.tbHOF.Name = "tbHOF"
        Me.tbHOF.Size = New System.Drawing.Size(240, 271)
        Me.tbHOF.Text = "HOF"
        '
        'lvHOF
        '
        Me.lvHOF.Columns.Add(Me.ColumnHeader9)
        Me.lvHOF.Columns.Add(Me.ColumnHeader10)
        Me.lvHOF.Columns.Add(Me.ColumnHeader11)
        Me.lvHOF.Columns.Add(Me.ColumnHeader12)
        Me.lvHOF.Columns.Add(Me.ColumnHeader13)
        Me.lvHOF.Columns.Add(Me.ColumnHeader14)
        Me.lvHOF.Columns.Add(Me.ColumnHeader15)
        Me.lvHOF.Columns.Add(Me.ColumnHeader16)
        Me.lvHOF.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lvHOF.FullRowSelect = True
        Me.lvHOF.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvHOF.Location = New System.Drawing.Point(0, 40)
        Me.lvHOF.Name = "lvHOF"
        Me.lvHOF.Size = New System.Drawing.Size(240, 169)
        Me.lvHOF.TabIndex = 2
        Me.lvHOF.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Player"
        Me.ColumnHeader9.Width = 56
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Cash"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 40
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Dealt"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader11.Width = 34
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Won"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader12.Width = 34
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Fold"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader13.Width = 32
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Most"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader14.Width = 40
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Least"
        Me.ColumnHeader15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader15.Width = 40
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Best Hand"
        Me.ColumnHeader16.Width = 0
        '
        'UcAbout1
        '
        Me.UcAbout1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UcAbout1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcAbout1.Location = New System.Drawing.Point(0, 0)
        Me.UcAbout1.Name = "UcAbout1"
        Me.UcAbout1.Size = New System.Drawing.Size(232, 268)
        Me.UcAbout1.TabIndex = 0
        '
        'tbHelp
        '
        Me.tbHelp.Controls.Add(Me.WebBrowser1)
        Me.tbHelp.Location = New System.Drawing.Point(0, 0)
        Me.tbHelp.Name = "tbHelp"
        Me.tbHelp.Size = New System.Drawing.Size(232, 268)
        Me.tbHelp.Text = "Help"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(232, 268)
        '
        'tbpAbout
        '
        Me.tbpAbout.Controls.Add(Me.UcAbout1)
        Me.tbpAbout.Location = New System.Drawing.Point(0, 0)
        Me.tbpAbout.Name = "tbpAbout"
        Me.tbpAbout.Size = New System.Drawing.Size(232, 268)
        Me.tbpAbout.Text = "About"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Fold"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 32
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Won"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 34
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Dealt"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 34
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Best Hand"
        Me.ColumnHeader8.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Least"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 40
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Most"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 40
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Cash"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 40
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Player"
        Me.ColumnHeader1.Width = 56
        '
        'Player
        '
        Me.Player.Text = "Player"
        Me.Player.Width = 56
        '
        'btnResetAllPlayers
        '
        Me.btnResetAllPlayers.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnResetAllPlayers.Location = New System.Drawing.Point(75, 240)
        Me.btnResetAllPlayers.Name = "btnResetAllPlayers"
        Me.btnResetAllPlayers.Size = New System.Drawing.Size(91, 20)
        Me.btnResetAllPlayers.TabIndex = 1
        Me.btnResetAllPlayers.Text = "New Game"
        Me.btnResetAllPlayers.Visible = False
        '
        'lvStandings
        '
        Me.lvStandings.Columns.Add(Me.Player)
        Me.lvStandings.Columns.Add(Me.Cash)
        Me.lvStandings.Columns.Add(Me.HandsDealt)
        Me.lvStandings.Columns.Add(Me.HandsWon)
        Me.lvStandings.Columns.Add(Me.HandsFolded)
        Me.lvStandings.Columns.Add(Me.MostCash)
        Me.lvStandings.Columns.Add(Me.LeastCash)
        Me.lvStandings.Columns.Add(Me.BestHand)
        Me.lvStandings.ContextMenu = Me.ContextMenu1
        Me.lvStandings.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lvStandings.FullRowSelect = True
        Me.lvStandings.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvStandings.Location = New System.Drawing.Point(0, 2)
        Me.lvStandings.Name = "lvStandings"
        Me.lvStandings.Size = New System.Drawing.Size(240, 120)
        Me.lvStandings.TabIndex = 0
        Me.lvStandings.View = System.Windows.Forms.View.Details
        '
        'Cash
        '
        Me.Cash.Text = "Cash"
        Me.Cash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Cash.Width = 40
        '
        'HandsDealt
        '
        Me.HandsDealt.Text = "Dealt"
        Me.HandsDealt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HandsDealt.Width = 34
        '
        'HandsWon
        '
        Me.HandsWon.Text = "Won"
        Me.HandsWon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HandsWon.Width = 34
        '
        'HandsFolded
        '
        Me.HandsFolded.Text = "Fold"
        Me.HandsFolded.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HandsFolded.Width = 32
        '
        'MostCash
        '
        Me.MostCash.Text = "Most"
        Me.MostCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MostCash.Width = 40
        '
        'LeastCash
        '
        Me.LeastCash.Text = "Least"
        Me.LeastCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LeastCash.Width = 40
        '
        'BestHand
        '
        Me.BestHand.Text = "Best Hand"
        Me.BestHand.Width = 0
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
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbStandings)
        Me.TabControl1.Controls.Add(Me.tbHelp)
        Me.TabControl1.Controls.Add(Me.tbpAbout)
        Me.TabControl1.Controls.Add(Me.tbHOF)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 294)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabStop = False
        '
        'tbStandings
        '
        Me.tbStandings.Controls.Add(Me.btnGraphs)
        Me.tbStandings.Controls.Add(Me.btnResetStats)
        Me.tbStandings.Controls.Add(Me.btnResetAllPlayers)
        Me.tbStandings.Controls.Add(Me.lblStats)
        Me.tbStandings.Controls.Add(Me.lvStandings)
        Me.tbStandings.Location = New System.Drawing.Point(0, 0)
        Me.tbStandings.Name = "tbStandings"
        Me.tbStandings.Size = New System.Drawing.Size(240, 271)
        Me.tbStandings.Text = "Stats"
        '
        'btnGraphs
        '
        Me.btnGraphs.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnGraphs.Location = New System.Drawing.Point(26, 213)
        Me.btnGraphs.Name = "btnGraphs"
        Me.btnGraphs.Size = New System.Drawing.Size(91, 20)
        Me.btnGraphs.TabIndex = 5
        Me.btnGraphs.Text = "Graphs"
        '
        'btnResetStats
        '
        Me.btnResetStats.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnResetStats.Location = New System.Drawing.Point(123, 213)
        Me.btnResetStats.Name = "btnResetStats"
        Me.btnResetStats.Size = New System.Drawing.Size(91, 20)
        Me.btnResetStats.TabIndex = 3
        Me.btnResetStats.Text = "Reset Best"
        '
        'lblStats
        '
        Me.lblStats.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblStats.Location = New System.Drawing.Point(7, 132)
        Me.lblStats.Name = "lblStats"
        Me.lblStats.Size = New System.Drawing.Size(226, 76)
        Me.lblStats.Text = "lblStats"
        Me.lblStats.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnClearHOF
        '
        Me.btnClearHOF.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnClearHOF.Location = New System.Drawing.Point(75, 240)
        Me.btnClearHOF.Name = "btnClearHOF"
        Me.btnClearHOF.Size = New System.Drawing.Size(91, 20)
        Me.btnClearHOF.TabIndex = 3
        Me.btnClearHOF.Text = "Clear HOF"
        '
        'fInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "fInfo"
        Me.Text = "fInfo"
        Me.tbHOF.ResumeLayout(False)
        Me.tbHelp.ResumeLayout(False)
        Me.tbpAbout.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbStandings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblHOFStartMoney As System.Windows.Forms.Label
    Friend WithEvents tbHOF As System.Windows.Forms.TabPage
    Friend WithEvents lvHOF As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents UcAbout1 As SolsaRia.ucAbout
    Friend WithEvents tbHelp As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents tbpAbout As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Player As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnResetAllPlayers As System.Windows.Forms.Button
    Friend WithEvents lvStandings As System.Windows.Forms.ListView
    Friend WithEvents Cash As System.Windows.Forms.ColumnHeader
    Friend WithEvents HandsDealt As System.Windows.Forms.ColumnHeader
    Friend WithEvents HandsWon As System.Windows.Forms.ColumnHeader
    Friend WithEvents HandsFolded As System.Windows.Forms.ColumnHeader
    Friend WithEvents MostCash As System.Windows.Forms.ColumnHeader
    Friend WithEvents LeastCash As System.Windows.Forms.ColumnHeader
    Friend WithEvents BestHand As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuResetCash As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetBest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetStats As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbStandings As System.Windows.Forms.TabPage
    Friend WithEvents btnGraphs As System.Windows.Forms.Button
    Friend WithEvents btnResetStats As System.Windows.Forms.Button
    Friend WithEvents lblStats As System.Windows.Forms.Label
    Friend WithEvents btnClearHOF As System.Windows.Forms.Button
End Class
