Imports DalvaRia

''' <summary>The rules the table's play rests on: pot, rake, ante, opener, loans and records.</summary>
Public Class TableRulesTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a fresh program state.
    ''' </summary>
    Public Sub New()
        NewProgram()
    End Sub

    ''' <summary>A table at its first turn, with seats 0 and 1 holding equal hands and the rest folded.</summary>
    Private Function TableWithATie(ByVal f As fPoker) As cTable
        f.Show()
        Dim t As cTable = f.CTable1
        ' With the computer-turn timer off, nothing moves the hand on while the test sets the
        ' cards and calls methods directly.
        CType(Field(t, "m_TimerAI"), Timer).Enabled = False
        Dim hands() As cHand = CType(Field(t, "m_Hands"), cHand())
        ' The two seats get the same ranks in different suits (spades and clubs against hearts and
        ' diamonds), so their hands are equal and only seats 0 and 1 can win.
        Dim sRanks() As String = {"A", "A", "K", "9", "7", "5", "3"}
        For n As Integer = 0 To 6
            hands(0).DealCard(n, ParseCard(sRanks(n) & If(n Mod 2 = 0, "S", "C")), True)
            hands(1).DealCard(n, ParseCard(sRanks(n) & If(n Mod 2 = 0, "H", "D")), True)
        Next
        For p As Integer = 2 To 6
            hands(p).Folded = True
        Next
        Return t
    End Function

    <Fact>
    Public Sub ATiedPotIsSplitAfterTheRake()
        OnUi(Sub()
                 Using f As New fPoker
                     Dim t As cTable = TableWithATie(f)
                     ' The pot is set directly, so the antes already taken do not change the
                     ' numbers below.
                     CType(Field(t, "m_Pots"), Integer())(0) = 30
                     Dim iBefore As Integer = g_Players(0).Cash + g_Players(1).Cash
                     CallPrivate(t, "DoEndOfGame")
                     ' 10% of 30 is raked; 27 is split 13 and 14, the odd chip settled with the first winner.
                     Assert.Equal(3, g_cStats.TotalRake)
                     ' Only the 27 left after the rake reaches the winners, so the two seats
                     ' together gain exactly that.
                     Assert.Equal(iBefore + 27, g_Players(0).Cash + g_Players(1).Cash)
                     Assert.Equal(1, Math.Abs(g_Players(0).Cash - g_Players(1).Cash))
                     ' The result text shows the amount after the rake, not the 30 that was in the
                     ' pot.
                     Assert.StartsWith("It's a 2-way tie for 27!", CType(Field(t, "m_ucResults"), ucResults).Label1.Text)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub TheRakeIsCappedAtFourAntesAndFriendlyTablesTakeNone()
        OnUi(Sub()
                 Using f As New fPoker
                     Dim t As cTable = TableWithATie(f)
                     ' With an ante of 2, the cap is 4 × 2 = 8, which is well below 10% of the 200
                     ' pot (20).
                     g_cPokerGame.Ante = 2
                     CType(Field(t, "m_Pots"), Integer())(0) = 200
                     CallPrivate(t, "DoEndOfGame")
                     Assert.Equal(8, g_cStats.TotalRake)
                 End Using
                 ' The running total rake is still 8 after the friendly hand, so that hand added
                 ' nothing.
                 g_UserOptions.TableType = cUserOptions.eTABLETYPE.FRIENDLY
                 Using f As New fPoker
                     Dim t As cTable = TableWithATie(f)
                     CType(Field(t, "m_Pots"), Integer())(0) = 200
                     CallPrivate(t, "DoEndOfGame")
                     Assert.Equal(8, g_cStats.TotalRake)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub TheBaseAnteRisesWithEachPlayerOut()
        ' Both seats are below 100 and count as out here, so the ante is the base of 1 plus one
        ' for each of them: 1 + 2 = 3.
        g_Players(2).Cash = 50
        g_Players(5).Cash = 99
        OnUi(Sub()
                 Using f As New fPoker
                     Assert.Equal(3, f.CTable1.GetBaseAnte())
                     Assert.Equal(3, g_cPokerGame.Ante)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub TheBestShowingHandClosestAfterTheDealerOpens()
        OnUi(Sub()
                 Using f As New fPoker
                     f.Show()
                     Dim t As cTable = f.CTable1
                     CType(Field(t, "m_TimerAI"), Timer).Enabled = False
                     Dim hands() As cHand = CType(Field(t, "m_Hands"), cHand())
                     For p As Integer = 0 To 6
                         ' Up cards: kings at seats 1 and 4, lower cards elsewhere.
                         Dim sUp As String = If(p = 1 OrElse p = 4, "K", "23456789"(p).ToString) & "CDHS"(p Mod 4)
                         hands(p).DealCard(2, ParseCard(sUp), True)
                         ' Every down card gets the same rank, so only the up cards can decide who
                         ' opens.
                         hands(p).Cards(0).Rank = 14
                     Next
                     g_cPokerGame.Dealer = 3
                     ' With the dealer at 3, both kings tie and seat 4 is the first one after the
                     ' dealer.
                     t.SetStartPlayer()
                     Assert.Equal(4, CInt(Field(t, "m_StartPlayer")))
                     g_cPokerGame.Dealer = 4
                     ' With the dealer at 4, the search goes 5, 6, 0, 1, so the king at seat 1
                     ' comes before the one at seat 4.
                     t.SetStartPlayer()
                     Assert.Equal(1, CInt(Field(t, "m_StartPlayer")))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub TheFriendlyTableLendsAndTakesLoansBack()
        g_UserOptions.TableType = cUserOptions.eTABLETYPE.FRIENDLY
        Dim p As cPlayer = g_Players(3)
        ' Dropping to 40 on a friendly table brings a loan of 1000: 40 + 1000 = 1040.
        p.Cash = 40
        Assert.Equal(1, p.NumLoans)
        Assert.Equal(1040, p.Cash)
        ' At 1099 the loan stays, because repaying it would leave less than 100.
        p.Cash = 1099
        Assert.Equal(1, p.NumLoans)
        ' At 1100 the loan of 1000 is taken back, which leaves 100 and no loans.
        p.Cash = 1100
        Assert.Equal(0, p.NumLoans)
        Assert.Equal(100, p.Cash)
        g_UserOptions.TableType = cUserOptions.eTABLETYPE.VEGAS
        ' A Vegas table gives no loan, so 40 leaves the player out.
        p.Cash = 40
        Assert.Equal(0, p.NumLoans)
        Assert.True(p.CheckIsOut())
    End Sub

    <Fact>
    Public Sub StatsKeepOnlyBetterRecordsAndSurviveTheirText()
        Dim s As New cStats
        Assert.Equal("No hands revealed", s.GetText())
        Dim pair As cPoker.cPokerHand = cPoker.AnalyzeHand(MakeHand(0, "9S", "9H", "KC"), False, False)
        Dim three As cPoker.cPokerHand = cPoker.AnalyzeHand(MakeHand(0, "5S", "5H", "5C"), False, False)
        ' A record is replaced only by a better hand or a larger amount, so the weaker pair cannot
        ' beat the three of a kind, and 40 cannot beat 50.
        Assert.True(s.SetBestHand(pair, "Ann"))
        Assert.True(s.SetBestHand(three, "Bob"))
        Assert.False(s.SetBestHand(pair, "Cy"))
        Assert.True(s.SetBiggestPot(50, "Ann"))
        Assert.False(s.SetBiggestPot(40, "Bob"))
        Assert.True(s.SetMostMoney(1200, "Bob"))
        Assert.True(s.SetMaxAnte(4, "Cy"))
        s.TotalRake = 7
        Dim copy As New cStats
        ' Reading back the saved text gives an identical text, so the round trip loses no field.
        copy.FromString(s.ToString())
        Assert.Equal(s.ToString(), copy.ToString())
        ' The copy goes into the global slot before GetText is called, so the text comes from the
        ' restored values.
        g_cStats = copy
        Assert.Equal("Best hand: Three 5s (Bob)" & vbCrLf & "Best pot: 50 (Ann)" & vbCrLf & "Most money: 1200 (Bob)" & vbCrLf &
                     "Highest Ante: 4 (Cy)" & vbCrLf & "Total rake: 7", copy.GetText())
        ' A damaged line keeps the fields read before the damage.
        Dim damaged As New cStats
        ' Parsing stops at the first field it cannot read, but the fields before it stay filled.
        damaged.FromString("4|5|0|Three 5s|Bob|50")
        Assert.StartsWith("Best hand: Three 5s (Bob)" & vbCrLf & "Best pot: 50 (", damaged.GetText())
    End Sub
    <Fact>
    Public Sub TheComputersBetsStayWithinTheirBounds()
        OnUi(Sub()
                 Using f As New fPoker
                     Dim t As cTable = TableWithATie(f)
                     Dim hands() As cHand = CType(Field(t, "m_Hands"), cHand())
                     Dim bets() As Integer = CType(Field(t, "m_Bets"), Integer())
                     For p As Integer = 2 To 6
                         hands(p).Folded = False
                     Next
                     ' Each call sets the current bet, the raise count and the player, and puts
                     ' the human's bet equal to the call. It then runs one AI tick and stops the
                     ' timer again, so the bet that seat put in can be read straight away.
                     Dim AiTurn = Function(iPlayer As Integer, iCurBet As Integer, iRaises As Integer) As Integer
                                      Array.Clear(bets, 0, bets.Length)
                                      SetField(t, "m_CurBet", iCurBet)
                                      bets(0) = iCurBet
                                      SetField(t, "m_NumRaises", iRaises)
                                      SetField(t, "m_CurPlayer", iPlayer)
                                      SetField(t, "m_AIState", 0)
                                      CallPrivate(t, "m_TimerAI_Tick", Nothing, EventArgs.Empty)
                                      CType(Field(t, "m_TimerAI"), Timer).Enabled = False
                                      Return bets(iPlayer)
                                  End Function
                     ' Whatever the computer chooses: a fold (-1), or at most four antes over the call;
                     ' after three raises no more than the call; and with nothing owed never a fold.
                     For i As Integer = 1 To 20
                         ' Seat 1 is unfolded before each turn, so a fold in one turn does not
                         ' carry into the next.
                         hands(1).Folded = False
                         Dim iBet As Integer = AiTurn(1, 2, 0)
                         Assert.True(iBet = -1 OrElse (iBet >= 2 AndAlso iBet <= 2 + 4 * g_cPokerGame.Ante), iBet.ToString)
                         Assert.Equal(iBet = -1, hands(1).Folded)
                         hands(1).Folded = False
                         Assert.Contains(AiTurn(1, 2, 3), {-1, 2})
                         hands(1).Folded = False
                         ' When nothing is owed, the choice is a check (0) or a bet of up to four
                         ' antes, and the hand is never folded.
                         Assert.InRange(AiTurn(1, 0, 0), 0, 4 * g_cPokerGame.Ante)
                         Assert.False(hands(1).Folded)
                     Next
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub AnOpponentsWildsWeighOnlyTheTurnTheyAreShownIn()
        ' Deuces and treys wild, all seven cards dealt: seat 5 holds kings full against seat 1.
        g_SetGame(2)
        Dim ai As New cPokerAI
        ' Seat 1 has already put in 1, so seat 5 must answer that bet.
        Dim bets() As Integer = {0, 1, 0, 0, 0, 0}
        Dim Seats = Function(sOpponent() As String) As cHand()
                        Dim hands(5) As cHand
                        For p As Integer = 0 To 5
                            ' Every other seat is folded, so seat 1 is the only opponent to weigh.
                            hands(p) = MakeHand(p, "AS", "AH", "4C", "5D", "8H", "9D", "6D")
                            hands(p).Folded = True
                        Next
                        ' Seats 1 and 5 get new hands, still in.
                        hands(1) = MakeHand(1, sOpponent)
                        hands(5) = MakeHand(5, "KS", "KH", "KC", "7D", "7S", "9C", "4D")
                        Return hands
                    End Function
        ' Three wilds showing: the full house folds.
        Assert.Equal(0, ai.ChooseBet(5, Seats({"AS", "AH", "2C", "2D", "3H", "5C", "6D"}), bets, 1, 0, 1))
        ' The next turn, against no wilds, the same player stays in.
        Assert.True(ai.ChooseBet(5, Seats({"AS", "AH", "4C", "5D", "8H", "9D", "6D"}), bets, 1, 0, 1) >= 1)
    End Sub
End Class
