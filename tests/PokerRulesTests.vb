Imports DalvaRia

''' <summary>
''' Checks how cPoker ranks, names and compares hands and how cPokerGuess weighs an opponent; cards
''' are two-character codes, rank then suit, with T for ten.
''' </summary>
Public Class PokerRulesTests
    Public Sub New()
        NewProgram()
    End Sub

    ''' <summary>
    ''' The first flag limits analysis to showing cards, as the last test shows; with both flags
    ''' off, every card in seat 0's hand is analysed.
    ''' </summary>
    Private Function Analyze(ParamArray sCards() As String) As cPoker.cPokerHand
        Return cPoker.AnalyzeHand(MakeHand(0, sCards), False, False)
    End Function

    ''' <summary>
    ''' The expected texts are exact, including the trailing space after two pair; an ace-low
    ''' straight is named 5 high, and a royal flush is a STRAIGHTFLUSH with its own name.
    ''' </summary>
    <Theory>
    <InlineData("Ace high", cPoker.POKERHAND.HIGH, "AS", "9H", "7C", "5D", "3S")>
    <InlineData("Pair of 9s", cPoker.POKERHAND.PAIR, "9S", "9H", "7C", "5D", "3S")>
    <InlineData("Two pair, 9s over 6s ", cPoker.POKERHAND.TWOPAIR, "9S", "9H", "6C", "6D", "3S")>
    <InlineData("Three 5s", cPoker.POKERHAND.THREE, "5S", "5H", "5C", "9D", "3S")>
    <InlineData("5 high straight", cPoker.POKERHAND.STRAIGHT, "AS", "2H", "3C", "4D", "5S")>
    <InlineData("Ace high straight", cPoker.POKERHAND.STRAIGHT, "TS", "JH", "QC", "KD", "AS")>
    <InlineData("King high flush", cPoker.POKERHAND.FLUSH, "KH", "9H", "7H", "4H", "2H")>
    <InlineData("5s full", cPoker.POKERHAND.FULLHOUSE, "5S", "5H", "5C", "9D", "9S")>
    <InlineData("Four Jacks", cPoker.POKERHAND.FOUR, "JS", "JH", "JC", "JD", "3S")>
    <InlineData("9 high straight flush", cPoker.POKERHAND.STRAIGHTFLUSH, "5C", "6C", "7C", "8C", "9C")>
    <InlineData("Royal flush", cPoker.POKERHAND.STRAIGHTFLUSH, "TD", "JD", "QD", "KD", "AD")>
    Public Sub EachCategoryIsNamed(ByVal sText As String, ByVal ph As cPoker.POKERHAND, ParamArray sCards() As String)
        Dim cph As cPoker.cPokerHand = Analyze(sCards)
        Assert.Equal(ph, cph.ph)
        Assert.Equal(sText, cph.sText)
    End Sub

    <Fact>
    Public Sub WildCardsJoinTheBestGroupOrFillAStraight()
        ' In game 1 the 2s are wild: two of them make four 9s or five Kings, and one fills the gap
        ' at 7 for a 5-to-9 straight.
        g_SetGame(1)
        Assert.Equal("Four 9s", Analyze("9S", "9H", "2C", "2D", "KS").sText)
        Assert.Equal("Five Kings", Analyze("KS", "KH", "KC", "2D", "2S").sText)
        Assert.Equal(cPoker.POKERHAND.STRAIGHT, Analyze("5S", "6H", "2C", "8D", "9S").ph)
        g_SetGame(2)
        ' Game 2 adds the 3s, so a 3 and a 2 lift the 9s to four.
        Assert.Equal("Four 9s", Analyze("9S", "9H", "3C", "2D", "KS").sText)
        g_SetGame(0)
        ' Game 0 has no wild cards, so the same five cards are only 9 high.
        Assert.Equal(cPoker.POKERHAND.HIGH, Analyze("5S", "6H", "2C", "8D", "9S").ph)
    End Sub

    <Fact>
    Public Sub KickersBreakTiesAndEqualHandsSplit()
        Dim hands() As cHand = {MakeHand(0, "9S", "9H", "KC", "5D", "3S"),
                                MakeHand(1, "9C", "9D", "QC", "5H", "4S"),
                                MakeHand(2, "AS", "AH", "4C", "6D", "7S"),
                                MakeHand(3, "AC", "AD", "4H", "6S", "7C")}
        Dim res As cPoker.cBestHandResults = cPoker.FindBestHands(hands, False)
        ' The two aces hands tie and both win; the king kicker puts seat 0 ahead of seat 1 in the
        ' order behind them.
        Assert.Equal(2, res.NumWinners)
        Assert.Equal({2, 3, 0, 1}, res.BestHands.Select(Function(c) c.iPlayer).ToArray())
        ' A pair's third kicker, and two pair's fifth card below the higher pair, decide.
        hands = {MakeHand(0, "9S", "9H", "KC", "7D", "4S"), MakeHand(1, "9C", "9D", "KH", "7S", "5C")}
        res = cPoker.FindBestHands(hands, False)
        ' Both hold 9s with king and seven, so the last kicker, 5 against 4, goes to seat 1.
        Assert.Equal(1, res.NumWinners)
        Assert.Equal(1, res.BestHands(0).iPlayer)
        hands = {MakeHand(0, "9S", "9H", "6C", "6D", "5S"), MakeHand(1, "9C", "9D", "6H", "6S", "3C")}
        res = cPoker.FindBestHands(hands, False)
        ' Both hold 9s and 6s; the fifth card, 5 against 3, goes to seat 0.
        Assert.Equal(1, res.NumWinners)
        Assert.Equal(0, res.BestHands(0).iPlayer)
    End Sub

    <Fact>
    Public Sub TheOddsAgainstAnOpponentFollowThatOpponentsRaises()
        ' Deuces and treys wild: seat 1 holds three kings against seat 2's showing pair of nines.
        g_SetGame(2)
        Dim hands() As cHand = {MakeHand(0, "AS", "AH", "AC", "AD", "QS"),
                                MakeHand(1, "KS", "KH", "KC", "7D", "8S"),
                                MakeHand(2, "4C", "5D", "9H", "9D", "6S")}
        ' Seat 0 folds, leaving seat 2 as the only opponent of seat 1.
        hands(0).Folded = True
        g_Players(1).NumRaisesThisHand = 0
        g_Players(2).NumRaisesThisHand = 0
        ' The baseline is taken with no raises from either player.
        Dim sgQuiet As Single = cPokerGuess.OddsOfBeating(1, hands)
        ' An opponent who has raised all along is taken to hold more.
        g_Players(2).NumRaisesThisHand = 3
        Assert.True(cPokerGuess.OddsOfBeating(1, hands) < sgQuiet)
    End Sub

    <Fact>
    Public Sub HighCardsAndFlushesGoToTheHigherCards()
        ' Ace high against ace high, seven cards each: the king beats the queen.
        Dim hands() As cHand = {MakeHand(0, "AS", "QH", "JC", "9D", "8S", "6C", "3D"),
                                MakeHand(1, "AC", "KD", "9H", "7S", "5C", "4D", "2C")}
        ' Both best five cards start with the ace; the next card, king against queen, decides for
        ' seat 1.
        Assert.Equal(1, cPoker.FindBestHands(hands, False).BestHands(0).iPlayer)
        hands = {MakeHand(0, "AS", "QS", "JS", "9S", "8S", "6C", "3D"),
                 MakeHand(1, "AH", "KH", "9H", "7H", "5H", "4D", "2C")}
        ' Both hold ace-high flushes; the king in seat 1's hearts beats the queen in seat 0's
        ' spades.
        Assert.Equal(1, cPoker.FindBestHands(hands, False).BestHands(0).iPlayer)
    End Sub

    <Fact>
    Public Sub ShowingHandsCountOnlyUpCards()
        ' In 7-card stud the first two cards are down: the aces below are hidden.
        Dim h As cHand = MakeHand(0, "AS", "AH", "9C", "4D")
        Assert.Equal("9 high", cPoker.AnalyzeHand(h, True, False).sText)
        Assert.Equal("Pair of Aces", cPoker.AnalyzeHand(h, False, False).sText)
        ' Folding overrides the cards, and the category becomes FOLDED.
        h.Folded = True
        Assert.Equal(cPoker.POKERHAND.FOLDED, cPoker.AnalyzeHand(h, False, False).ph)
    End Sub
End Class
