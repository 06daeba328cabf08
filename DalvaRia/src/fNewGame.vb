' Shows a New Game dialog for the starting money and the number of players, and saves both to
' g_UserOptions when it closes with OK. m_dr starts as OK, so only Cancel skips the save.
Imports SolsaRia

Public Class fNewGame

    Private m_dr As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.OK

    Private Sub fNewGame_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Any close other than through mnuCancel still has m_dr at OK and saves, including mnuOK's
        ' close.
        If m_dr = Windows.Forms.DialogResult.OK Then
            ' The start money comes back as a string and is converted with Val.
            g_UserOptions.StartMoney = Val(CUserOptionsNewGame.GetValueString("Start Money"))
            g_UserOptions.NumPlayers = CUserOptionsNewGame.GetValueInt("Number of Players")
            g_UserOptions.Save()
        End If
        Me.DialogResult = m_dr
    End Sub

    Private Sub RefreshOptionsDisplay()
        With CUserOptionsNewGame
            .IsVGA = (Me.Width > 330)
            .Text = "New Poker Game"
            .Clear()
            ' Both entries start from the saved g_UserOptions values. Start Money offers the fixed
            ' choices 500, 1000 and 2000.
            .Add("Start Money", cUserOptionsPanel.OptionType.TEXTENUM, g_UserOptions.StartMoney.ToString(), "500|1000|2000", Nothing)
            .Add("Number of Players", cUserOptionsPanel.OptionType.NUMBER, g_UserOptions.NumPlayers, 7, New Integer() {2, 7})
        End With
    End Sub

    Private Sub fNewGame_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshOptionsDisplay()
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        ' Set before Close so the Closing handler skips saving and returns Cancel.
        m_dr = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub mnuOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOK.Click
        Me.Close()
    End Sub
End Class
