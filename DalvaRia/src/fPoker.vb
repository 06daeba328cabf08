' Hosts a poker table control in a form: on load it sets colors and labels, starts a new game on
' the table, and adds a toolbar at the bottom. The table reports back through events. Its busy
' state turns the toolbar's enable state on or off, its rating text goes to the status label, and
' its quit request sets the shared game state back to MAIN. Toolbar clicks open info or options,
' quit the game, or pop up a context menu whose check marks are rebuilt from the shared user
' options before each showing. Menu items flip shared options and cheat flags, and key presses are
' forwarded to the table.
Imports SolsaRia
Imports System.ComponentModel
Imports System.Drawing


Public Class fPoker

    ''' <summary>
    ''' Created only in Load, so a table event raised before then finds this field Nothing; the busy
    ''' handler checks for that.
    ''' </summary>
    Private WithEvents m_CILToolbar As cILToolbar

    Private Sub fPoker_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

    End Sub

    Private Sub fPoker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The wait cursor covers game start and layout and is reset at the end of Load.
        Cursor.Current = Cursors.WaitCursor
        BackColor = System.Drawing.Color.DarkGreen

        lblName.Text = g_CurGameName
        lblName.ForeColor = Color.White
        lblStat.Text = ""
        lblStat.ForeColor = Color.LightGreen

        ' now, start a new game
        CTable1.StartNewGame()

        ' clean light green background
        CTable1.BackColor = Color.FromArgb(224, 255, 224)

        ' Hardware button mappings are registered only when the user option asks for them.
        If g_UserOptions.bHardwareButtons Then
            ' add hardware buttons
            cHardware.AddHardwareButton(Me, Button.Down)
            cHardware.AddHardwareButton(Me, Button.Up)
            cHardware.AddHardwareButton(Me, Button.Todo1)
            cHardware.AddHardwareButton(Me, Button.Todo2)
            cHardware.AddHardwareButton(Me, Button.Todo3)
        End If

        ' position toolbar
        m_CILToolbar = New cILToolbar
        m_CILToolbar.Init(Width > 330, 23)
        Controls.Add(m_CILToolbar)
        ' The form is grown by the toolbar's height after the toolbar is added, so the client area
        ' gains room for it instead of keeping its old height.
        ClientSize = New Size(ClientSize.Width, ClientSize.Height + m_CILToolbar.Height)

        ' Unless player 0's name equals this fixed string, setting Menu to Nothing drops the whole
        ' main menu, cheat items included.
        If (g_players(0).Name <> "WelnoRel88") Then
            ' remove file menu so that the user cant display the solution
            ' for hints
            Menu = Nothing
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub CTable1_WelnorelBusyChanged(ByVal bBusy As Boolean) Handles CTable1.WelnorelBusyChanged
        ' Needed because the table can raise this event before Load has created the toolbar.
        If (m_CILToolbar IsNot Nothing) Then
            m_CILToolbar.WelnorelEnable(Not bBusy)
        End If
    End Sub

    Private Sub CTable1_WelnoRelChangeRatingText(ByVal sRating As String) Handles CTable1.WelnoRelChangeRatingText
        lblStat.Text = sRating
    End Sub

    Private Sub CTable1_WelnoRelQuit() Handles CTable1.WelnorelQuit
        ' Only the shared state changes here; this handler does not close the form itself.
        g_State = GAMESTATE.MAIN
    End Sub

    Private Sub mnuCheatDisplayCurrentHands_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheatDisplayCurrentHands.Click
        CTable1.Cheat(cTable.CHEATTYPE.SHOWHANDS)
    End Sub

    Private Sub mnuCheatShowHandValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheatShowHandValues.Click

        ' After the table's flag is toggled, its value is copied into the check mark so the menu
        ' and the table stay in step.
        CTable1.Cheat_ShowHandValues = Not CTable1.Cheat_ShowHandValues
        mnuCheatShowHandValues.Checked = CTable1.Cheat_ShowHandValues

    End Sub

    Private Sub mnuCheatShowAllCards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheatShowAllCards.Click

        g_CheatShowAllCards = Not (g_CheatShowAllCards)
        mnuCheatShowAllCards.Checked = g_CheatShowAllCards
        ' Redraws the cards so the flipped global flag also affects cards already on screen.
        CTable1.RefreshAllCards()

    End Sub

    Private Sub m_CILToolbar_UserClick(ByVal UserClick As cILToolbar.USERCLICKENUM) Handles m_CILToolbar.UserClick
        Select Case (UserClick)
            Case cILToolbar.USERCLICKENUM.INFO
                g_ShowInfo(0)
            Case cILToolbar.USERCLICKENUM.OPTIONS
                g_ShowOptions()
            Case cILToolbar.USERCLICKENUM.QUIT
                ' Between hands, quitting is immediate. During a hand the user must answer Yes,
                ' otherwise Return leaves the game running.
                If (Not CTable1.IsBetweenHands) Then
                    If (MsgBox("If you quit during a hand, you will lose whatever is in the pot. Do you really want to quit now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes) Then
                        Return
                    End If
                End If
                CTable1.AbortGame()
                ' Disabling the form after the abort stops further clicks and keys from reaching
                ' the aborted table.
                Me.Enabled = False
                g_State = GAMESTATE.MAIN

            Case cILToolbar.USERCLICKENUM.WATCH
                mnuShowHint.Checked = g_UserOptions.ShowHints
                mnuQuickOnFold.Checked = g_UserOptions.FoldSpeed
                mnuSkipOnFold.Checked = g_UserOptions.FoldSkip

                ' All four speed items are cleared, then exactly one is checked. Any sSpeed other
                ' than Slow, Fast or Zippy checks Medium.
                mnuSpeedSlow.Checked = False
                mnuSpeedFast.Checked = False
                mnuSpeedMedium.Checked = False
                mnuSpeedZippy.Checked = False

                Select Case (g_UserOptions.sSpeed)
                    Case "Slow"
                        mnuSpeedSlow.Checked = True
                    Case "Fast"
                        mnuSpeedFast.Checked = True
                    Case "Zippy"
                        mnuSpeedZippy.Checked = True
                    Case Else
                        mnuSpeedMedium.Checked = True
                End Select

                ' The menu opens 32 pixels above the form's bottom edge, and any exception from
                ' Show is caught and ignored.
                Try
                    ContextMenu1.Show(Me, New Point(0, Me.Height - 32))
                Catch ex As Exception

                End Try


        End Select

    End Sub

    Private Sub mnuSpeedZippy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedZippy.Click
        ' The speed handlers only store the choice. Check marks are rebuilt the next time the
        ' WATCH button opens the menu.
        g_UserOptions.SetSpeed("Zippy")
    End Sub

    Private Sub mnuSpeedFast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedFast.Click
        g_UserOptions.SetSpeed("Fast")
    End Sub

    Private Sub mnuSpeedMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedMedium.Click
        g_UserOptions.SetSpeed("Medium")
    End Sub

    Private Sub mnuSpeedSlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedSlow.Click
        g_UserOptions.SetSpeed("Slow")
    End Sub

    Private Sub mnuQuickOnFold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuickOnFold.Click
        g_UserOptions.FoldSpeed = Not g_UserOptions.FoldSpeed
    End Sub

    Private Sub mnuSkipOnFold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSkipOnFold.Click
        g_UserOptions.FoldSkip = Not g_UserOptions.FoldSkip
    End Sub

    Private Sub mnuShowHint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowHint.Click
        g_UserOptions.ShowHints = Not g_UserOptions.ShowHints
    End Sub

    Private Sub fPoker_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Nothing is painted until the shared background bitmap exists.
        If (g_bmBackground Is Nothing) Then
            Return
        End If
        ' draw backdrop (buffered)
        e.Graphics.DrawImage(g_bmBackground, g_bmBackgroundR, Me.ClientRectangle, GraphicsUnit.Pixel)
    End Sub


    Private Sub fPoker_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim Button As Integer
        ' The table gets the integer cHardware returns for this key event and then the raw event
        ' as well, so it sees each key both ways.
        Button = cHardware.Handle_KeyUp(sender, e)

        CTable1.HardwareButton(Button)
        CTable1.KeyDownExternal(e)
    End Sub

    ' Win
    Private Sub mnuWin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWin.Click

        Dim i As Integer
        ' Gives 80 cash each to players 2 through 6 and then player 1, leaving player 0 unchanged.
        ' g_players must hold at least seven entries.
        For i = 2 To 6
            g_players(i).Cash = 80
        Next
        g_players(1).Cash = 80
    End Sub
End Class
