' Shows the game picker where the user chooses one of four poker variants, with a description of
' each and a toolbar for new game, info, options, quit and sign-in. The chosen index is kept in
' the registry between runs. Play, Exit and Quit start nothing on their own here: they disable the
' form and either hand the index to g_SetGame or set the shared g_State. HideStuff hides the
' controls around each toolbar action and shows them again afterwards.
Imports SolsaRia

Public Class fMain

    Private WithEvents m_CILToolbar As cILToolbar

    Private Sub fMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblName.Text = g_Players(0).Name
        ' Add poker hand types to the list...
        With ListBox1
            .Items.Clear()
            .Items.Add("7-Card Stud, no wilds")
            .Items.Add("7-Card Stud, deuces wilds")
            .Items.Add("7-Card Stud, twos and threes wild")
            .Items.Add("5-Card Stud, no wilds")
            ' Restores the index saved by btnPlay_Click, with "0" as the default. A stored "2",
            ' for example, reselects the twos-and-threes-wild game.
            .SelectedIndex = Val(cRegistry.GetSetting("Players", "SelectedGame", "0"))
        End With
        ' Add the toolbar here if needed (device dependent)...
        m_CILToolbar = New cILToolbar
        m_CILToolbar.Init((Me.Width > 330), 61)
        Controls.Add(m_CILToolbar)
        ' Grows the client area by the toolbar's height, so the toolbar adds to the form's size.
        ClientSize = New Size(ClientSize.Width, ClientSize.Height + m_CILToolbar.Height)
        ' Final start-up steps...
        UpdateDisplay()

        ' Support hardware menu buttons (CE devices only)...
        If g_UserOptions.bHardwareButtons Then cHardware.AddHardwareButton(Me, 3)
    End Sub

    Private Sub fMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim iButton As Integer = cHardware.Handle_KeyUp(sender, e)
        ' Button 3 acts like pressing Play, but only while Play is enabled, that is while a game
        ' is selected.
        If iButton = 3 Then
            If btnPlay.Enabled Then btnPlay_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub UpdateDisplay()
        ' Play is enabled only while an item is selected. An index outside 0 to 3 leaves the
        ' description text as it was.
        btnPlay.Enabled = ListBox1.SelectedIndex >= 0
        If btnPlay.Enabled Then
            Select Case ListBox1.SelectedIndex
                Case 0
                    TextBox1.Text = "Two cards down, four cards up, then one card down."
                Case 1
                    TextBox1.Text = "Two cards down, four cards up, then one card down. Twos are wild."
                Case 2
                    TextBox1.Text = "Two cards down, four cards up, then one card down. Twos and threes are wild. A crazy game with the potential for large pots."
                Case 3
                    TextBox1.Text = "One card down, four cards up."
            End Select
        Else
            TextBox1.Text = "Select a game from the list above."
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        UpdateDisplay()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Hides the controls and disables the form, then sets g_State, so the form accepts no more
        ' input.
        HideStuff(False)
        Me.Enabled = False
        g_State = GAMESTATE.CLOSE
    End Sub
    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        HideStuff(False)
        Me.Enabled = False
        ' Save the game type...
        cRegistry.SaveSetting("Players", "SelectedGame", ListBox1.SelectedIndex.ToString())
        ' Get this game going...
        g_SetGame(ListBox1.SelectedIndex)
    End Sub

    Private Sub m_CILToolbar_UserClick(ByVal UserClick As cILToolbar.USERCLICKENUM) Handles m_CILToolbar.UserClick
        Select Case UserClick
            Case cILToolbar.USERCLICKENUM.NEWGAME
                HideStuff(False)
                ' If the reset succeeds, the game is started with the current list selection.
                ' Otherwise the controls that were just hidden are shown again.
                If g_NewGameReset() Then
                    btnPlay_Click(Nothing, Nothing)
                Else
                    HideStuff(True)
                End If

            Case cILToolbar.USERCLICKENUM.INFO
                HideStuff(False)
                ' Info and Options hide the controls only while their call runs, and show them
                ' again once it returns.
                g_ShowInfo(0)
                HideStuff(True)
            Case cILToolbar.USERCLICKENUM.OPTIONS
                HideStuff(False)
                g_ShowOptions()
                HideStuff(True)
            Case cILToolbar.USERCLICKENUM.QUIT
                HideStuff(False)
                Me.Enabled = False
                g_State = GAMESTATE.CLOSE
            Case cILToolbar.USERCLICKENUM.SIGNIN
                HideStuff(False)
                Me.Enabled = False
                g_State = GAMESTATE.SIGNIN
        End Select
    End Sub

    Private Sub HideStuff(ByVal bShow As Boolean)
        btnPlay.Visible = bShow
        btnExit.Visible = bShow
        ListBox1.Enabled = bShow
        TextBox1.Enabled = bShow
        Dim I As Integer
        For I = 0 To m_CILToolbar.Buttons.Count - 1
            m_CILToolbar.Buttons(I).Visible = bShow
        Next
        ' Lets the visibility and enabled changes be processed before the caller goes on to its
        ' next step.
        Application.DoEvents()
    End Sub

    Private Sub fMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If g_bmBackground Is Nothing Then
            Exit Sub
        Else
            ' With this DrawImage overload, the bitmap's area at the form's client rectangle is
            ' drawn into g_bmBackgroundR, measured in pixels.
            e.Graphics.DrawImage(g_bmBackground, g_bmBackgroundR, Me.ClientRectangle, GraphicsUnit.Pixel)
        End If
    End Sub
End Class
