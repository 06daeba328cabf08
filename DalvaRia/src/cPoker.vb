''' <summary>
''' Scores poker hands held in cHand objects, ranks several hands against each other, and supplies
''' small random helpers. AnalyzeHand does the scoring. It tallies suits and wild cards, looks for a
''' flush and then a straight flush or plain straight through HandContainsRank, and counts duplicate
''' ranks in a cDupeInfo. It then picks a category in strength order and fills a cPokerHand with the
''' category, up to two naming ranks, five tie-break ranks and display text. cPokerHand.CompareTo
''' orders results by category, then ranks, then hranks, and cBestHandResults uses it to sort every
''' hand and assign shared places. Wild cards fill the largest group or a gap in a run, and
''' bUpCardsOnly limits the card scans to face-up cards.
''' </summary>
Public Class cPoker
  Public Enum POKERHAND
    FOLDED = 0
    HIGH = 1
    PAIR = 2
    TWOPAIR = 3
    THREE = 4
    STRAIGHT = 5
    FLUSH = 6
    FULLHOUSE = 7
    FOUR = 8
    STRAIGHTFLUSH = 9
    FIVE = 10
    NUMBEROF = 11
  End Enum
  ''' <summary>
  ''' Returns the index of the first largest value, so ties keep the earlier index. An empty array,
  ''' or one whose values are all below -1, gives 0, since iMax starts at -1.
  ''' </summary>
  Public Shared Function FindBestInteger(ByVal iInts() As Integer) As Integer
    Dim i As Integer
    Dim iMaxIndex As Integer = 0
    Dim iMax As Integer = -1
    For i = 0 To iInts.Length - 1
      If iInts(i) > iMax Then
        iMax = iInts(i)
        iMaxIndex = i
      End If
    Next
    Return iMaxIndex
  End Function
  ''' <summary>
  ''' Bubble sort into descending order, repeating passes until one makes no swap. The passed array
  ''' itself is reordered and returned.
  ''' </summary>
  Public Shared Function SortIntegers(ByVal iInts() As Integer) As Integer()
    Dim i As Integer
    Dim bRepeat As Boolean = True
    Dim swap
    Do While bRepeat
      bRepeat = False
      For i = 0 To iInts.Length - 2
        If iInts(i) < iInts(i + 1) Then
          swap = iInts(i)
          iInts(i) = iInts(i + 1)
          iInts(i + 1) = swap
          bRepeat = True
        End If
      Next
    Loop
    Return iInts
  End Function
  ''' <summary>
  ''' Outcome of HandContainsRank. bResult says the rank is present, and bSuitFound says at least
  ''' one card of that rank has the requested suit.
  ''' </summary>
  Public Class cHandContainsRankResult
    Public bResult As Boolean
    Public bSuitFound As Boolean
    Public Sub New()
      bResult = False
      bSuitFound = False
    End Sub
  End Class
  ''' <summary>
  ''' Rank 1 is turned into 14 first, so the ace-low window of a straight scan (ranks 1 to 5) finds
  ''' aces, which this code holds as rank 14. With bIgnoreWilds set, wild cards never match, leaving
  ''' the caller to spend them on gaps.
  ''' </summary>
  Public Shared Function HandContainsRank(ByVal Hand As cHand, ByVal iRank As Integer, ByVal bIgnoreWilds As Boolean, ByVal bUpCardsOnly As Boolean, ByVal es As cCard.SUITENUM) As cHandContainsRankResult
    Dim i As Integer
    Dim Result As New cHandContainsRankResult
    If iRank = 1 Then iRank = 14
    For i = 0 To Hand.CardsDealt - 1
      If Not Hand(i).IsDown OrElse Not bUpCardsOnly Then 'Either Card is up, or we're not checking up cards only
        If Not bIgnoreWilds OrElse Not Hand(i).IsWild Then 'Either we're paying attention to wilds, or card is not a wild
          If Hand(i).Rank = iRank Then
            Result.bResult = True
            If Hand(i).Suit = es Then Result.bSuitFound = True
          End If
        End If
      End If
    Next
    Return Result
  End Function

  ''' <summary>
  ''' Collects duplicate-rank groups for AnalyzeHand: groups of two or more in iRanks/iNumberOf with
  ''' their count in iNumDupes, plus the largest group and a second rank for full houses and two
  ''' pair. Wilds are not counted here; AnalyzeHand adds them to iBestNumberOf afterward.
  ''' </summary>
  Private Class cDupeInfo
    Public iBestNumberOf As Integer = 0
    Public iBestRank As Integer = 0
    Public iBestRank2 As Integer = 0
    Public iNumDupes As Integer = 0
    Public iRanks() As Integer = {0, 0, 0}
    Public iNumberOf() As Integer = {0, 0, 0}
    ''' <summary>
    ''' Called once per rank, including counts of 0 and 1, and those still move iBestRank. When no
    ''' rank repeats, iBestRank ends as the highest single rank, e.g. singles K and 7 leave 13, or
    ''' 14 when no card is counted.
    ''' </summary>
    Public Sub AddDupe(ByVal _iRank As Integer, ByVal _iNumberOf As Integer)
      If _iNumberOf >= 2 Then 'Only record as a dupe, if number of is 2 or more
        iRanks(iNumDupes) = _iRank
        iNumberOf(iNumDupes) = _iNumberOf
        iNumDupes += 1
      End If
      ' AnalyzeHand calls this with ranks rising from 2 to 14, so on equal counts the higher rank
      ' wins, and iBestRank2 gets the best rank held just before it, or a smaller group found after
      ' it, such as the kings of three fives and two kings.
      If _iNumberOf >= iBestNumberOf AndAlso _iRank > iBestRank Then
        iBestRank2 = iBestRank
        iBestRank = _iRank
        iBestNumberOf = _iNumberOf
      ElseIf _iNumberOf >= 2 Then
        iBestRank2 = _iRank
      End If
    End Sub
  End Class
  ''' <summary>
  ''' Holds a result of AnalyzeHand. ph is the category and ranks names it (pair, trips, top of
  ''' run). hranks holds five ranks from high to low that only break ties. suit is the fullest suit,
  ''' and iPlayer is set by cBestHandResults to the hand's input position.
  ''' </summary>
  Public Class cPokerHand
    Public ph As POKERHAND
    Public ranks(1) As Integer '2 ranks - just to identify a pokerhand
    Public hranks(4) As Integer
    Public suit As cCard.SUITENUM
    Public bAIHold(6) As Boolean
    Public sText As String
    Public iPlayer As Integer
    ''' <summary>
    ''' Longest run found by the plain straight scan (left 0 when a flush exists), card count of the
    ''' fullest suit with wilds counted in every suit, and the number of wilds.
    ''' </summary>
    Public iMaxInRow, iMaxInOneSuit, iNumWilds As Integer
    Public iCardsDealt As Integer 'keep track of cardsdealt when this poker hand was analyzed
    Public Sub New()
      Dim i As Integer
      For i = 0 To hranks.Length - 1
        hranks(i) = 0
      Next
    End Sub
    'This sub sets the hranks (High hand ranks) - used to break tie pokerhands.
    Public Enum RANKCRITERIA
      ANY = 0
      [SUIT] = 1
    End Enum
    ''' <summary>
    ''' Under SUIT criteria it reads the suit field, so suit must already be set, as AnalyzeHand
    ''' does before calling. Wildness here comes from the game's IsWild, not the card's own flag.
    ''' </summary>
    Public Sub SetHandRanks(ByVal Hand As cHand, ByVal bUpCardsOnly As Boolean, ByVal rc As RANKCRITERIA)
      iCardsDealt = Hand.CardsDealt
      Dim sRanks As New ArrayList
      Dim tempHand() As cCard = Hand.Cards 'for speed
      Dim i As Integer
      Dim bOK As Boolean
      Dim iThisRank As Integer
      For i = 0 To Hand.CardsDealt - 1
        If Not tempHand(i).IsDown Or Not bUpCardsOnly Then
          bOK = True
          Select Case rc
            Case RANKCRITERIA.SUIT
              bOK = tempHand(i).Suit = suit
          End Select
          If bOK Then
            iThisRank = tempHand(i).Rank
            If mCommon.g_cPokerGame.IsWild(tempHand(i)) Then iThisRank = 14
            sRanks.Add(iThisRank)
          End If
        End If
      Next
      ' Sorted highest first, so hranks(0) gets the highest counted rank and the five highest are
      ' kept. Wilds count as 14. Under SUIT criteria a wild of another suit is left
      ' out, since the suit test runs first.
      sRanks.Sort()
      sRanks.Reverse()
      Dim r As Integer
      For r = 0 To hranks.Length - 1
        If sRanks.Count > r Then
          hranks(r) = sRanks(r)
        Else
          hranks(r) = 0
        End If
      Next
    End Sub
    ''' <summary>
    ''' Positive when this hand is stronger than the given category and rank, negative when weaker,
    ''' zero on equal category and ranks(0). ranks(1) and hranks are not consulted. E.g. a pair of
    ''' jacks (PAIR, 11) against PAIR, 9 gives 1.
    ''' </summary>
    Public Function CompareTo(ByVal _ph As POKERHAND, ByVal _r As Integer) As Integer
      If _ph < Me.ph Then Return 1
      If _ph > Me.ph Then Return -1

      If ph = POKERHAND.FOLDED Then Return 0 '2 folded hands are equal

      If _r < ranks(0) Then Return 1
      If _r > ranks(0) Then Return -1
      Return 0 'same ranks

    End Function
    ''' <summary>
    ''' Same sign convention: 1 when this hand beats cph. Checks category, ranks(0), ranks(1), then
    ''' the five hranks in turn. Two pair kings over fives against kings over fours is decided at
    ''' ranks(1), 5 against 4, giving 1. Equal two pairs fall through to the kicker in hranks(4).
    ''' </summary>
    Public Function CompareTo(ByVal cph As cPokerHand) As Integer
      If cph.ph < ph Then Return 1
      If cph.ph > ph Then Return -1

      If ph = POKERHAND.FOLDED Then Return 0 '2 folded hands are equal

      Dim i As Integer
      For i = 0 To ranks.Length - 1
        If cph.ranks(i) < ranks(i) Then Return 1
        If cph.ranks(i) > ranks(i) Then Return -1
      Next
      'Check hr's
      For i = 0 To hranks.Length - 1
        If cph.hranks(i) < hranks(i) Then Return 1
        If cph.hranks(i) > hranks(i) Then Return -1
      Next
      Return 0 'same poker hand
    End Function
  End Class
  ''' <summary>
  ''' A folded hand returns FOLDED unless bAnalyzeFolded asks for a real analysis. The steps must
  ''' stay in order. The suit tally sets suit, which the straight flush scan and SetHandRanks read.
  ''' The straight scans set ph, which the final choice keeps unless a stronger category is found
  ''' first.
  ''' </summary>
  Public Shared Function AnalyzeHand(ByVal Hand As cHand, _
                                     ByVal bUpCardsOnly As Boolean, _
                                     ByVal bAnalyzeFolded As Boolean) As cPokerHand
    Dim bFlush As Boolean = False
    Dim bStraight As Boolean = False
    Dim bStraightFlush As Boolean = False
    Dim iMaxSuitRank As Integer = 0
    Dim Result As New cPokerHand

    ' i counts cards per suit and iMaxRank holds each suit's top rank, both indexed by the card's
    ' Suit value, so counted non-wild cards must have suits 0 to 3.
    Dim i(3) As Integer
    Dim iMaxRank(3) As Integer
    Dim s As Integer
    Dim j As Integer
    Dim iRank As Integer

    Result.iCardsDealt = Hand.CardsDealt

    If Hand.Folded AndAlso Not bAnalyzeFolded Then
      Result.ph = POKERHAND.FOLDED
      Result.sText = "Folded"
      Return Result
    End If
    'Step 1. Examine hand for wilds and flushes...
    For j = 0 To Hand.CardsDealt - 1
      If Not Hand(j).IsDown OrElse Not bUpCardsOnly Then 'Either Card is up, or we're not checking up cards only
        ' A wild adds one to every suit and sets every suit's top rank to 14, so it can complete a
        ' flush in any suit.
        If Hand(j).IsWild Then
          i(0) += 1
          i(1) += 1
          i(2) += 1
          i(3) += 1
          iMaxRank(0) = 14 'if AA is wild, you don't "need" aces
          iMaxRank(1) = 14 'ehh, whatever - for majority of cases
          iMaxRank(2) = 14
          iMaxRank(3) = 14
        Else
          i(Hand(j).Suit) += 1
          If Hand(j).Rank > iMaxRank(Hand(j).Suit) Then iMaxRank(Hand(j).Suit) = Hand(j).Rank
        End If
      End If
    Next
    'Step 2. Check for flush...
    Result.iMaxInOneSuit = 0
    ' The strict comparison keeps the first suit on a tie, e.g. counts 3, 3, 1, 0 choose suit 0.
    For s = 0 To 3
      If Result.iMaxInOneSuit < i(s) Then
        Result.iMaxInOneSuit = i(s)
        Result.suit = s
        iMaxSuitRank = iMaxRank(s)
      End If
    Next
    ' Five counted cards in one suit, wilds included, make a flush, and its tie-break ranks are
    ' taken now from that suit alone.
    If Result.iMaxInOneSuit >= 5 Then
      Result.SetHandRanks(Hand, bUpCardsOnly, cPokerHand.RANKCRITERIA.SUIT)
      bFlush = True
    End If
    'Additional Step 2.5: Is there a straight flush? then we don't need to bother with straights...
    Dim r As Integer
    Dim iMaxInRow As Integer


    Result.iNumWilds = Hand.NumWilds(bUpCardsOnly)

    ' Each window r to r+4 needs a natural card of that rank in the flush suit, and each missing
    ' one uses a wild; a window breaks off when wilds run out. Later complete windows overwrite
    ' hranks, so hearts 5 to 9 gives 9, 8, 7, 6, 5. Window 1 reads aces through rank 14, so an
    ' ace-low run gives 5, 4, 3, 2, 1.
    If bFlush Then
      'Step 3. Check for straight, if a flush is available
        For r = 1 To 10
            iMaxInRow = 0
            Dim iNumWildLeft As Integer = Result.iNumWilds
            Dim bCheck As Boolean = True
            For iRank = r To r + 4
              Dim ch As cHandContainsRankResult = HandContainsRank(Hand, iRank, True, bUpCardsOnly, Result.suit)
            If Not ch.bResult OrElse Not ch.bSuitFound Then
                ' check if we can fill with a wild - and that Wilds are enabled
                If iNumWildLeft > 0 Then
                  iNumWildLeft -= 1
                Else
                  Exit For
                End If
              End If
              iMaxInRow += 1
              If iMaxInRow >= 5 Then
              bStraightFlush = True
              Result.iMaxInRow = iMaxInRow
              Result.ph = POKERHAND.STRAIGHTFLUSH
              For s = 0 To 4
                Result.hranks(s) = iRank - s
              Next
            End If
          Next
        Next
    End If


    'or if no wilds at all
    Result.iMaxInRow = 0
    If Not bFlush Then
      Dim iLowRank As Integer = 0
      Dim iMaxInRow2 As Integer
      ' Each window counts natural cards of any suit, plus wilds until they run out. The >= test
      ' lets a later window of equal length replace an earlier one, so iLowRank ends as the top
      ' rank of the highest longest run. For A, 2, 3, 4, 5, window 1 reads the ace as 14 and
      ' reaches five at iRank 5. Later windows stop at four, so ranks(0) is 5.
      For r = 1 To 10
        iMaxInRow2 = 0
        Dim iNumWildLeft As Integer = Result.iNumWilds
        For iRank = r To r + 4
          Dim ch As cHandContainsRankResult = HandContainsRank(Hand, iRank, True, bUpCardsOnly, Result.suit)
     If Not ch.bResult Then 'checking for suit found screws up straights
            ' check if we can fill with a wild - and that Wilds are enabled
            If iNumWildLeft > 0 Then
              iNumWildLeft -= 1
            Else
              Exit For
            End If
          End If
          iMaxInRow2 += 1
          If iMaxInRow2 >= Result.iMaxInRow Then
            Result.iMaxInRow = iMaxInRow2
            iLowRank = iRank
          End If
        Next
      Next
      If iLowRank > 14 Then iLowRank = 14
      ' Set even when there is no straight; every other category reached from here writes its own
      ' ranks(0).
      Result.ranks(0) = iLowRank
      If Result.iMaxInRow >= 5 Then
        bStraight = True
        Result.ph = POKERHAND.STRAIGHT
        For s = 0 To 4
          Result.hranks(s) = iLowRank - s
        Next
      End If
    End If

    'Step 4. Determine highest hand

    'Count cards
    Dim qty(14) As Integer
    For j = 0 To Hand.CardsDealt - 1
      If Not Hand(j).IsDown OrElse Not bUpCardsOnly Then 'Either Card is up, or we're not checking up cards only
        If Not Hand(j).IsWild Then qty(Hand(j).Rank) += 1
      End If
    Next
    'dupes
    Dim dupeInfo As New cDupeInfo
    Dim k As Integer
    For k = 2 To 14
      dupeInfo.AddDupe(k, qty(k))
    Next
    ' Wilds join the largest natural group. For 8, 8, 4, 4 and one wild this gives three 8s with
    ' two groups recorded, so the full-house branch names 8s full of 4s.
    dupeInfo.iBestNumberOf += Result.iNumWilds
    With dupeInfo
      ' Branches run from strongest down and the first match wins, so five of a kind outranks a
      ' straight flush found earlier.
      If .iBestNumberOf >= 5 Then
        Result.ph = POKERHAND.FIVE
        Result.ranks(0) = .iBestRank
        For r = 0 To 4
          Result.hranks(r) = .iBestRank
        Next
        Result.sText = "Five " & cCard.RankText(Result.ranks(0)) & "s"
      ElseIf Result.ph = POKERHAND.STRAIGHTFLUSH Then
        If Result.hranks(0) = 14 Then
          Result.sText = "Royal flush"
        Else
          Result.sText = cCard.RankText(Result.hranks(0)) & " high straight flush"
        End If
      ElseIf dupeInfo.iBestNumberOf = 4 Then
        Result.ph = POKERHAND.FOUR
        Result.ranks(0) = dupeInfo.iBestRank
        Result.sText = "Four " & cCard.RankText(Result.ranks(0)) & "s"
        'Figure the hranks
        For r = 0 To 3
          Result.hranks(r) = dupeInfo.iBestRank
        Next
        Dim al As New ArrayList
        al.Add(dupeInfo.iBestRank)
        ' The kicker is the highest natural rank other than the quad rank, or 0 if none remains.
        Result.hranks(4) = cPoker.FindBestRankNotIncluding(Hand, bUpCardsOnly, al)
      ElseIf dupeInfo.iBestNumberOf = 3 And dupeInfo.iNumDupes >= 2 Then
        Result.ph = POKERHAND.FULLHOUSE
        Result.ranks(0) = dupeInfo.iBestRank
        Result.ranks(1) = dupeInfo.iBestRank2
        Result.sText = cCard.RankText(Result.ranks(0)) & "s full"
        'Figure the hranks
        For r = 0 To 2
          Result.hranks(r) = dupeInfo.iBestRank
        Next
        For r = 3 To 4
          Result.hranks(r) = dupeInfo.iBestRank2
        Next
      ElseIf bFlush Then
        Result.ph = POKERHAND.FLUSH
        Result.ranks(0) = iMaxSuitRank
        Result.sText = cCard.RankText(Result.ranks(0)) & " high flush"
      ElseIf Result.ph = POKERHAND.STRAIGHT Then
        Result.sText = cCard.RankText(Result.ranks(0)) & " high straight"
      ElseIf dupeInfo.iBestNumberOf = 3 Then
        Result.ph = POKERHAND.THREE
        Result.ranks(0) = dupeInfo.iBestRank
        Result.sText = "Three " & cCard.RankText(Result.ranks(0)) & "s"
        'Figure hranks
        For r = 0 To 2
          Result.hranks(r) = dupeInfo.iBestRank
        Next
        Dim al As New ArrayList
        ' Each pass excludes the previous hranks entry as well, so hranks(3) skips the trip rank
        ' and hranks(4) also skips hranks(3), giving the two best other natural ranks in order.
        For r = 3 To 4
          al.Add(Result.hranks(r - 1))
          Result.hranks(r) = cPoker.FindBestRankNotIncluding(Hand, bUpCardsOnly, al)
        Next
      ElseIf dupeInfo.iBestNumberOf = 2 AndAlso dupeInfo.iNumDupes >= 2 Then
        Result.ph = POKERHAND.TWOPAIR
        Result.ranks(0) = dupeInfo.iBestRank
        Result.ranks(1) = dupeInfo.iBestRank2
        Result.sText = "Two pair, " & cCard.RankText(Result.ranks(0)) & "s over " & cCard.RankText(Result.ranks(1)) & "s "
        'Figure Hranks
        For r = 0 To 1
          Result.hranks(r) = dupeInfo.iBestRank
        Next
        For r = 2 To 3
          Result.hranks(r) = dupeInfo.iBestRank2
        Next
        Dim al As New ArrayList
        al.Add(Result.hranks(0))
        ' hranks(0) and hranks(3) are the two pair ranks, so the kicker is the best natural rank
        ' outside both.
        al.Add(Result.hranks(3))
        Result.hranks(4) = cPoker.FindBestRankNotIncluding(Hand, bUpCardsOnly, al)
      ElseIf dupeInfo.iBestNumberOf = 2 Then
        'Pair
        Result.ph = POKERHAND.PAIR
        Result.ranks(0) = dupeInfo.iBestRank
        Result.sText = "Pair of " & cCard.RankText(Result.ranks(0)) & "s"
        'Figure hranks
        For r = 0 To 1
          Result.hranks(r) = dupeInfo.iBestRank
        Next
        Dim al As New ArrayList
        ' Three kickers in descending order, built the same way as for three of a kind.
        For r = 2 To 4
          al.Add(Result.hranks(r - 1))
          Result.hranks(r) = cPoker.FindBestRankNotIncluding(Hand, bUpCardsOnly, al)
        Next
      Else
        'High card
        Result.ph = POKERHAND.HIGH
        ' A wild gets here only as the sole counted card, since with any natural card it makes a
        ' pair; it then reads as an ace.
        If Result.iNumWilds > 0 Then
          Result.ranks(0) = 14
        Else
          Result.ranks(0) = cPoker.GetHighestCardRank(Hand, bUpCardsOnly)
        End If
        Result.sText = cCard.RankText(Result.ranks(0)) & " high"
        Result.SetHandRanks(Hand, bUpCardsOnly, cPokerHand.RANKCRITERIA.ANY)
      End If
    End With
    Return Result
  End Function
  ''' <summary>
  ''' Highest counted rank, optionally limited to one suit, with wilds at face rank; 0 when nothing
  ''' is counted.
  ''' </summary>
  Public Shared Function GetHighestCardRank( _
  ByVal Hand As cHand, _
  ByVal bUpCardsOnly As Boolean, _
  Optional ByVal suit As cCard.SUITENUM = cCard.SUITENUM.ANY) As Short
    Dim hiCard As Integer = 0
    Dim i As Integer
    For i = 0 To Hand.CardsDealt - 1
      If Not Hand(i).IsDown Or Not bUpCardsOnly Then
        If Hand(i).Suit = suit OrElse suit = cCard.SUITENUM.ANY Then
          If Hand(i).Rank > hiCard Then
            hiCard = Hand(i).Rank
          End If
        End If
      End If
    Next
    Return hiCard
  End Function
  ''' <summary>
  ''' Highest counted rank that is neither wild nor in aranks; 0 when none is left, which then
  ''' stands as an empty kicker.
  ''' </summary>
  Public Shared Function FindBestRankNotIncluding(ByVal Hand As cHand, ByVal bUpCardsOnly As Boolean, _
                                                  ByVal aranks As ArrayList) As Integer
    Dim result As Integer = 0
    Dim i As Integer
    For i = 0 To Hand.CardsDealt - 1
      If Not Hand(i).IsDown Or Not bUpCardsOnly Then
        If Not aranks.Contains(Hand(i).Rank) AndAlso Not Hand(i).IsWild Then
          If Hand(i).Rank > result Then result = Hand(i).Rank
        End If
      End If
    Next
    Return result
  End Function

  ''' <summary>
  ''' Lowest counted rank, with wilds at face value; 99 when no card is counted.
  ''' </summary>
  Public Shared Function GetLowestCardRank(ByVal Hand As cHand, ByVal bUpCardsOnly As Boolean) As Short
    Dim low As Short = 99
    Dim i As Int16
    For i = 0 To Hand.CardsDealt - 1
      If Not Hand(i).IsDown Or Not bUpCardsOnly Then
        If Hand(i).Rank < low Then
          low = Hand(i).Rank
        End If
      End If
    Next
    Return low
  End Function
  Public Class cBestHandResults
    Private m_cph() As cPokerHand
    Public ReadOnly Property BestHands() As cPokerHand()
      Get
        Return m_cph
      End Get
    End Property
    ''' <summary>
    ''' iPlayer is set to each result's index in Hands before sorting, so callers can map sorted
    ''' results back to hands. Every iCardsDealt is taken from the first hand. Bubble passes with
    ''' CompareTo repeat until none swaps, leaving the best first. Needs at least one hand, since
    ''' m_Place(0) is written.
    ''' </summary>
    Public Sub Calculate(ByVal Hands() As cHand, _
                             ByVal bUpCardsOnly As Boolean, _
                             Optional ByVal bShowFolded As Boolean = False)
      Dim i, j As Integer
      Dim num As Integer = Hands.Length
      ReDim m_cph(num - 1)
      ReDim m_Place(num - 1)
      For i = 0 To num - 1
        m_cph(i) = cPoker.AnalyzeHand(Hands(i), bUpCardsOnly, bShowFolded)
        m_cph(i).iPlayer = i
        m_cph(i).iCardsDealt = Hands(0).CardsDealt
      Next
      Dim bRepeat As Boolean = True
      Dim cphSwap As cPokerHand
      Do While bRepeat
        bRepeat = False
        For j = 0 To num - 2
          If m_cph(j).CompareTo(m_cph(j + 1)) < 0 Then
            cphSwap = m_cph(j)
            m_cph(j) = m_cph(j + 1)
            m_cph(j + 1) = cphSwap
            bRepeat = True
          End If
        Next
      Loop
      'Figure results...
      Dim iCurPlace As Integer = 1
      m_Place(0) = 1
      For j = 1 To num - 1
        If m_cph(j).CompareTo(m_cph(j - 1)) <> 0 Then iCurPlace += 1
        m_Place(j) = iCurPlace
      Next
    End Sub
    Private m_Place() As Integer
    ''' <summary>
    ''' Counts hands sharing first place, so a tie for best gives more than 1. Valid only after
    ''' Calculate.
    ''' </summary>
    Public ReadOnly Property NumWinners() As Integer
      Get
        Dim i, result As Integer
        result = 0
        For i = 0 To m_Place.Length - 1
          If m_Place(i) = 1 Then
            result += 1
          End If
        Next
        Return result
      End Get
    End Property
  End Class
  Public Shared Function FindBestHands(ByVal Hands() As cHand, _
                                       ByVal bUpCardsOnly As Boolean, _
                                       Optional ByVal bShowFolded As Boolean = False) As cBestHandResults
    Dim BestHandResults As New cBestHandResults
    BestHandResults.Calculate(Hands, bUpCardsOnly, bShowFolded)
    Return BestHandResults
  End Function
  ''' <summary>
  ''' Rnd with a positive argument returns the next number in [0, 1), so the product lies in [0,
  ''' 101) and anything from 100 up is clamped to 100.
  ''' </summary>
  Public Shared Function GetRandomPercent() As Single
    Dim Result As Single
    Result = Rnd(7) * 101
    If Result > 100 Then Result = 100
    Return Result
  End Function
  ''' <summary>
  ''' True with chance about Percent/101 for Percent up to 100, e.g. 50 gives about 49.5 percent.
  ''' </summary>
  Public Shared Function CheckRandomPercent(ByVal Percent As Single) As Boolean
    Return GetRandomPercent() < Percent
  End Function
  ''' <summary>
  ''' The Single result is converted to Integer by rounding to nearest, halves to even, so results
  ''' span intMin to intMax and each end value comes up about half as often as an inner one.
  ''' </summary>
  Public Shared Function GetRandomInteger(ByVal intMin As Integer, _
                                          ByVal intMax As Integer) As Integer
    Dim Result As Integer
    Result = intMin + Rnd(7) * (intMax - intMin)
    If Result > intMax Then Result = intMax
    Return Result
  End Function
End Class
