Public Class cPokerGuess
  ''' <summary>
  ''' Hands and g_Players are indexed in parallel, so g_Players needs at least as many entries as
  ''' Hands.
  ''' </summary>
  Public Shared Sub GuessAllHands(ByVal Hands() As cHand, ByVal Bets() As Integer)
    Dim i As Integer
    For i = 0 To Hands.Length - 1
      Dim handShowing As cPoker.cPokerHand
      Dim hand As cHand = Hands(i)
      handShowing = cPoker.AnalyzeHand(hand, True, False)
      Dim handGuessed As cPoker.cPokerHand = GuessHand(handShowing, g_Players(i))
    Next
  End Sub

'/---------------------------------------------------------------------
'/ Explanation of guessing algorithm
'/
'/ The idea is to incorporate both something akin to "psychologal" 
'/ game history (raises through-out hand) and something more related
'/ to the game mechanics (cPokerHand statistics).
'/
'/ Think of the logic as trying to have two sides of a personality.  In
'/ one hand we want to think the other player has the hand that their
'/ cards indicate.  In the other hand, if they got down to the last two
'/ cards (or without any up-cards and with only two down-cards left)
'/ then their actions are calculated (analyzed) and we still have a
'/ forest (*) for the trees (*) still.  We are comparing permutations
'/ of hands but are trying to "develop an insight."  That insight can
'/ would probably need to be a lot like the type of insights humans
'/ have.
'/  
'/ (*) Forest for the trees -- this dense cliche allows the reader to
'/ parse a slew of information into a word picture.  If it were the
'/ other way around then one would have lost a tree in the process of
'/ exploring the forest!
'/---------------------------------------------------------------------
  Public Shared Function GuessHand(ByVal cphShowing As cPoker.cPokerHand, ByVal cplyr As cPlayer) As cPoker.cPokerHand
    ' In seven-card stud, three or more wild entries match no case and Nothing is returned.
    Dim cphGuess As cPoker.cPokerHand = Nothing
    Select Case g_cPokerGame.GameType
      Case cPokerGame.GAMETYPEENUM.STUD7CARD
        Select Case g_cPokerGame.NumWildCards
          Case 0
            cphGuess = GuessHand_70(cphShowing, cplyr)
          Case 1
            cphGuess = GuessHand_71(cphShowing, cplyr)
          Case 2
            cphGuess = GuessHand_72(cphShowing, cplyr)
        End Select
      Case cPokerGame.GAMETYPEENUM.STUD5CARD
        cphGuess = GuessHand_50(cphShowing, cplyr)
    End Select
    Return cphGuess
  End Function

'****************************************
'/ GuessHand for 5 card stud
' **************************************

 Private Shared Function GuessHand_50(ByVal cphShowing As cPoker.cPokerHand, ByVal cplyr As cPlayer) As cPoker.cPokerHand
    Dim cphGuess As cPoker.cPokerHand = cphShowing

    Return cphGuess
  End Function

 ' **************************************
 '/ GuessHand for 7 card stud
 ' **************************************

  ' **************************************
  '/ GuessHand for 7 card stud when no wildcards
  ' **************************************
  Private Shared Function GuessHand_70(ByVal cphShowing As cPoker.cPokerHand, ByVal cplyr As cPlayer) As cPoker.cPokerHand
    Dim cphGuess As cPoker.cPokerHand = cphShowing
    cphGuess.ph += 1

    Return cphGuess
  End Function


  ' **************************************
  '/ GuessHand for 7 card stud when one wildcard
  ' **************************************
  Private Shared Function GuessHand_71(ByVal cphShowing As cPoker.cPokerHand, ByVal cplyr As cPlayer) As cPoker.cPokerHand
    Dim cphGuess As cPoker.cPokerHand = cphShowing
    cphGuess.ph += 1

    Return cphGuess
  End Function

  ' **************************************
  '/ GuessHand for 7 card stud when two wildcards
  ' **************************************
  ' Going to assume an up-card will have one down-card "to match"
  Private Shared Function GuessHand_72(ByVal cphShowing As cPoker.cPokerHand, ByVal cplyr As cPlayer) As cPoker.cPokerHand
    Dim cphGuess As cPoker.cPokerHand = cphShowing
    ' The threshold can be fractional. After 5 cards dealt, 2.5 means 3 raises are needed, and
    ' after 6 cards, 3 raises.
    Dim bHasBeenRaising As Boolean = (cplyr.NumRaisesThisHand >= (cphShowing.iCardsDealt / 2))

    If cphShowing.iMaxInOneSuit = 4 Then
      If cphShowing.iMaxInRow = 4 OrElse bHasBeenRaising Then
        cphGuess.ph = cPoker.POKERHAND.STRAIGHTFLUSH
      Else
        cphGuess.ph = cPoker.POKERHAND.FLUSH
      End If
    ElseIf cphShowing.iMaxInRow = 4 Then
      cphGuess.ph = cPoker.POKERHAND.STRAIGHT

      'Maybe they have a final down-card to match an up-card
      'Also...how do we gauge how much down-cards match up-cards they've
      'raised on already? (I guess the other player's hit rate is
      'sort of what is computed outside this small function.)
    End If

    ' This applies only when the guess from suit or run is no better than the showing hand. The
    ' showing category is then bumped up, and further if the player has been raising.
    If cphGuess.CompareTo(cphShowing) <= 0 Then
      Select Case cphShowing.ph
        Case cPoker.POKERHAND.FOUR
          cphGuess.ph = cPoker.POKERHAND.FIVE
        Case cPoker.POKERHAND.THREE
          If bHasBeenRaising Then
            cphGuess.ph = cPoker.POKERHAND.FIVE
          Else
            cphGuess.ph = cPoker.POKERHAND.FOUR
          End If
        Case cPoker.POKERHAND.TWOPAIR
          If bHasBeenRaising Then
            cphGuess.ph = cPoker.POKERHAND.FOUR
          Else
            cphGuess.ph = cPoker.POKERHAND.FULLHOUSE
          End If
        Case cPoker.POKERHAND.PAIR
          If bHasBeenRaising Then
            cphGuess.ph = cPoker.POKERHAND.FOUR
          Else
            cphGuess.ph = cPoker.POKERHAND.THREE
          End If
        Case cPoker.POKERHAND.HIGH
          If bHasBeenRaising Then
            cphGuess.ph = cPoker.POKERHAND.FOUR
          Else
            cphGuess.ph = cPoker.POKERHAND.THREE
          End If
      End Select
    End If
    Return cphGuess
  End Function

  Public Shared Function GuessHand(ByVal iPlayer As Integer, ByVal Hands() As cHand) As cPoker.cPokerHand
    Dim cphShowing As cPoker.cPokerHand = cPoker.AnalyzeHand(Hands(iPlayer), True, False)
    Return GuessHand(cphShowing, g_Players(iPlayer))
  End Function

  'Hate to say this but the first statements aggregate likleyhoods for each action or something
  'then the actions may be a simple MultiSelect List.hate but the last statement might just
  'work better.  Maybe take the best tranformation of each hand and go for it (that is try to
  'figure the tranform type and their overall likelyhood (or possibility)so that
  'we can take reasonable risks).

  Public Shared Function OddsOfBeating(ByVal iPlayer As Integer, ByVal _Hands() As cHand) As Single
    ' Tallies every unseen card that could come next for iPlayer.
    Dim oi As New cOddsImproving(iPlayer, _Hands)

    ' Starts at 1, so with no unfolded opponent the result is 1. Otherwise it is the lowest odds
    ' against any single unfolded opponent.
    Dim sg As Single = 1
    Dim i As Integer
    For i = 0 To _Hands.Length - 1
      If i <> iPlayer AndAlso _Hands(i).Folded = False Then
        Dim cph2 As cPoker.cPokerHand = cPoker.AnalyzeHand(_Hands(i), True, False)
        cph2.iPlayer = i
        Dim curSingle As Single = oi.GetOddsOfBeating(cph2)
        If curSingle < sg Then sg = curSingle
      End If
    Next
    Return sg
  End Function

  Public Shared Function OddsOfBeating7(ByVal iPlayer As Integer, ByVal iOtherPlayer As Integer, ByVal _Hands() As cHand) As Single
    ' Built once per hand object and reused on later calls, so it reflects the cards showing when
    ' it was first built.
    If _Hands(iOtherPlayer).OddsHaving Is Nothing Then
      _Hands(iOtherPlayer).OddsHaving = New cOddsHaving(iOtherPlayer, _Hands)
    End If
    Dim cphShowing As cPoker.cPokerHand = cPoker.AnalyzeHand(_Hands(iPlayer), False, False)

    ' GetOddsOfBeating counts only strictly better hands, so a tie counts in iPlayer's favour
    ' here.
    Return 1.0 - _Hands(iOtherPlayer).OddsHaving.GetOddsOfBeating(cphShowing)
  End Function

  ''' <summary>
  ''' Distribution of the hand categories iPlayer would hold after one more card, over every card
  ''' not visible to them. iPHCount is indexed by POKERHAND value, 0 to 10.
  ''' </summary>
  Public Class cOddsImproving
    Public iPHCount(10) As Integer
    Public iPHTotal As Integer
    Public m_ch As cHand  'the other hand

    Private m_Hands() As cHand
    Private m_CurPlayer As Integer

    Public Sub New(ByVal iPlayer As Integer, ByVal _Hands() As cHand)
      Me.m_Hands = _Hands
      m_CurPlayer = iPlayer

      Me.m_ch = m_Hands(iPlayer)

      ' Each trial card goes into the same slot, just past the cards already dealt.
      Dim iCurCard As Integer = m_ch.CardsDealt
      Dim xRank As Integer
      Dim xSuit As Integer

      ' Ranks run 2 to 14 with ace as 14 and suits 0 to 3, giving 52 candidates before visible
      ' cards are skipped.
      For xRank = 2 To 14
        For xSuit = 0 To 3
          If CardShowing(iPlayer, xRank, xSuit) = False Then
            Dim c As New cCard(xRank, CType(xSuit, cCard.SUITENUM))
            m_ch.DealCard(iCurCard, c, True)
            Dim cphPossible As cPoker.cPokerHand = cPoker.AnalyzeHand(m_ch, False, False)

            iPHCount(CType(cphPossible.ph, Integer)) += 1
            iPHTotal += 1

          End If
        Next
      Next
      ' Steps the dealt count back once so the trial card does not remain in the live hand.
      m_ch.NumCardsDealt -= 1
    End Sub

    Private Function CardShowing(ByVal iPlayer, ByVal ixRank, ByVal ixSuit) As Boolean
      Dim i As Integer
      For i = 0 To m_Hands.Length - 1
        ' The last argument is true only for iPlayer's own hand.
        If m_Hands(i).CardIsShowing(ixRank, CType(ixSuit, cCard.SUITENUM), (i = iPlayer)) = True Then
          Return True
        End If
      Next
      Return False    ' not shown
    End Function

    Public Function GetOddsOfBeating(ByVal cphShowing As cPoker.cPokerHand) As Single
      Dim cphGuess As cPoker.cPokerHand
      Dim iPHC As Integer = 0

      ' The opponent's guess, from the opponent's own play, is applied only when m_CurPlayer is
      ' below 4. Otherwise the showing hand is used as it is.
      If m_CurPlayer < 4 Then
        cphGuess = GuessHand(cphShowing, g_Players(cphShowing.iPlayer))
      Else
        cphGuess = cphShowing
      End If

      Dim iBeats As Integer = cphGuess.ph
      Dim i As Integer
      ' Counts categories equal to or above the guess, so ties count as good enough.
      For i = iBeats To 10
        iPHC += iPHCount(i)
      Next

      ' "/" on integers gives a floating result. If no card was tallied, 0/0 gives NaN rather than
      ' throwing.
      Return iPHC / iPHTotal
    End Function
  End Class

  ''' <summary>
  ''' Distribution of the hand categories iPlayer could hold, over every assignment of their three
  ''' down cards from the cards still available.
  ''' </summary>
  Public Class cOddsHaving
    Public iPHCount(10) As Integer
    Public iPHTotal As Integer
    Public m_chPossible As cHand
    Private m_Hands() As cHand

    Private m_CardsAvailable(14, 3) As Boolean
    Private Sub GetCardsAvailable(ByVal iPlayer As Integer)
      Dim xRank As Integer
      Dim xSuit As Integer


      For xRank = 2 To 14
        For xSuit = 0 To 3
          m_CardsAvailable(xRank, xSuit) = True
          Dim i As Integer
          For i = 0 To m_Hands.Length - 1
            ' A card is unavailable once any hand shows it. The third argument is true only for
            ' iPlayer's hand.
            If m_Hands(i).CardIsShowing(xRank, xSuit, (i = iPlayer)) Then
              m_CardsAvailable(xRank, xSuit) = False
              Exit For
            End If
          Next
        Next
      Next

    End Sub

    Public Sub New(ByVal iPlayer As Integer, ByVal _Hands() As cHand)
      Me.m_Hands = _Hands
      GetCardsAvailable(iPlayer)

      m_chPossible = m_Hands(iPlayer).Clone

      ' Holds exactly three down cards, the seven-card stud count.
      Dim Cards(2) As cCard
      Dim iCard As Integer = 0
      Dim cc As cCard
      For Each cc In m_chPossible.Cards
        If cc.IsDown Then
          Cards(iCard) = cc
          ' -1 marks the rank as not set until the loops below assign it.
          cc.Rank = -1  '/ not set.
          iCard += 1
        End If
      Next

      Dim xRank As Integer
      Dim xSuit As Integer
      ' Enumerates ordered triples of distinct available cards, so each set of three is counted 6
      ' times and the ratios are unchanged. With 42 cards available this is 42*41*40 = 68,880
      ' analyses.
      For xRank = 2 To 14
        For xSuit = 0 To 3
          If m_CardsAvailable(xRank, xSuit) = True Then
            Cards(0).Rank = xRank
            Cards(0).Suit = CType(xSuit, cCard.SUITENUM)

            Dim xRank2 As Integer
            Dim xSuit2 As Integer
            For xRank2 = 2 To 14
              For xSuit2 = 0 To 3
                Dim bAllowed As Boolean = True

                If xRank2 = xRank AndAlso xSuit2 = xSuit Then bAllowed = False

                If bAllowed = True AndAlso m_CardsAvailable(xRank2, xSuit2) = True Then
                  Cards(1).Rank = xRank2
                  Cards(1).Suit = CType(xSuit2, cCard.SUITENUM)

                  Dim xRank3 As Integer
                  Dim xSuit3 As Integer
                  For xRank3 = 2 To 14
                    For xSuit3 = 0 To 3
                      Dim bAllowed3 As Boolean = True
                      If xRank3 = xRank AndAlso xSuit3 = xSuit Then bAllowed3 = False
                      If xRank3 = xRank2 AndAlso xSuit3 = xSuit2 Then bAllowed3 = False

                      If bAllowed3 = True AndAlso m_CardsAvailable(xRank3, xSuit3) = True Then
                        Cards(2).Rank = xRank3
                        Cards(2).Suit = CType(xSuit3, cCard.SUITENUM)
                        Dim cphPossible As cPoker.cPokerHand = cPoker.AnalyzeHand(m_chPossible, False, False)

                        iPHCount(CType(cphPossible.ph, Integer)) += 1
                        iPHTotal += 1
                      End If
                    Next
                  Next
                End If
              Next
            Next
          End If
        Next
      Next
    End Sub

    Public Function GetOddsOfBeating(ByVal cph As cPoker.cPokerHand) As Single
      Dim iCount As Integer = 0

      Dim i As Integer
      ' Starts one above cph's category, so only strictly better hands count and ties do not.
      For i = CType(cph.ph, Integer) + 1 To 10
        iCount += iPHCount(i)
      Next

      Return iCount / iPHTotal
    End Function
  End Class
End Class
