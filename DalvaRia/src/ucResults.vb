''' <summary>
''' Shows the result of a poker hand and lets the user pick what happens next. Init resets the flags
''' and fills Label1 with the winner or tie line, then the text of each hand still in play. It also
''' sets whether the special button and the best-hand picture are shown. Each button sets IsDone,
''' plus its own flag, before raising Done. ClickDeal and the Enter key reuse those same handlers.
''' Visible is replaced so that setting it also raises VisibleChanged.
''' </summary>
Public Class ucResults
    Public Event Done(ByVal bExit As Boolean)
    Public Event VisibleChanged(ByVal bVisible As Boolean)
    Public IsDone As Boolean = False
    Public IsExit As Boolean = False
    Public IsSpecial As Boolean = False

    Public Sub Init(ByVal cPokerHands() As cPoker.cPokerHand, _
                            ByVal bAllFolded As Boolean, _
                            ByVal iPot As Integer, _
                            ByVal bBestHand As Boolean, _
                            ByVal bMostMoney As Boolean, _
                            ByVal iNumWinners As Integer)
        ' All flags are cleared on each call so choices from the previous hand never carry over.
        IsDone = False : IsExit = False : IsSpecial = False
        btnSpecial.Visible = False

        If iNumWinners > 1 Then
            Label1.Text = "It's a " & iNumWinners.ToString & "-way tie for " & iPot.ToString & "!" & vbNewLine
        Else
            ' With a single winner, the name comes from cPokerHands(0), so the winner must be
            ' first in the array.
            Label1.Text = g_Players(cPokerHands(0).iPlayer).Name & " wins " & iPot.ToString & "!" & vbNewLine
            If g_Players(cPokerHands(0).iPlayer).Index = 0 Then btnSpecial.Visible = True
        End If

        ' Hand texts are listed only when someone besides the winner stayed in; folded hands are
        ' skipped.
        If bAllFolded = False Then
            For Each oHand As cPoker.cPokerHand In cPokerHands
                If oHand.ph <> cPoker.POKERHAND.FOLDED Then
                    Label1.Text &= g_Players(oHand.iPlayer).Name & ": " & oHand.sText & vbNewLine
                End If
            Next
        Else
            Label1.Text &= "Everyone else folded."
        End If

        If bBestHand OrElse bMostMoney Then
            picBest.Visible = True
        Else
            picBest.Visible = False
        End If
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        IsDone = True : IsExit = True
        RaiseEvent Done(True)
    End Sub

    Private Sub btnDeal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeal.Click
        IsDone = True
        RaiseEvent Done(False)
    End Sub

    Private Sub btnSpecial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecial.Click
        IsDone = True : IsSpecial = True
        RaiseEvent Done(False)
    End Sub

    Private Sub picBest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBest.Click
        g_ShowInfo(Info.BEST_HANDS)
    End Sub
    Public Sub ClickDeal(ByVal bDoSpecial As Boolean)
        ' The special path is taken only if Init showed the button; otherwise this falls back to a
        ' plain deal.
        If btnSpecial.Visible AndAlso bDoSpecial Then
            btnSpecial_Click(Nothing, Nothing)
        Else
            btnDeal_Click(Nothing, Nothing)
        End If
    End Sub
    Public Sub KeyDownExternal(ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                ClickDeal(True)
        End Select
    End Sub
    ''' <summary>
    ''' Shadows only applies through a ucResults reference; setting Visible through a Control
    ''' reference skips the VisibleChanged event.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
            RaiseEvent VisibleChanged(value)
        End Set
    End Property
End Class
