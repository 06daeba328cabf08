''' <summary>
''' Picks a computer player's wager in stud poker. ChooseBet is the only public entry point. It
''' converts chip bets into a count of bet increments still owed and analyzes the player's own
''' cards. It also analyzes every other seat's cards and stores all these results in class fields.
''' It then runs one of four rule ladders, chosen by game type and wild-card count; each ladder
''' reads those fields and overwrites iBet. ChooseBet then applies shared adjustments (bluffing,
''' trimming and capping raises, low-cash calls) and multiplies the result back into chips.
''' ChooseBet assigns every field before dispatching, so the ladders only give meaningful results
''' when called from it, and one instance holds the state of one decision at a time.
''' </summary>
Public Class cPokerAI

#Region "Global Declarations"
    ''' <summary>
    ''' Cards held by the deciding player. Each ladder switches on this value to pick the betting
    ''' street, and ChooseBet compares it with the game's final card count to set m_bIsLastCard.
    ''' </summary>
    Dim iCardsDealt As Integer = 0
    ''' <summary>
    ''' Amount needed to call, counted in bet increments rather than chips; e.g. highest bet 30, own
    ''' bet 10 and increment 10 give 2.
    ''' </summary>
    Dim iBetRequired As Integer = 0
    ''' <summary>
    ''' Working decision in increments: 0 means check or fold, iBetRequired means call, and anything
    ''' above it raises. It starts equal to iBetRequired, so a ladder branch that leaves it
    ''' untouched calls, or checks when nothing is owed.
    ''' </summary>
    Dim iBet As Integer = 0
    ''' <summary>
    ''' Number of other seats that have not folded, counted freshly on each ChooseBet call.
    ''' </summary>
    Dim iNumOtherPlayers As Integer = 0
    ''' <summary>
    ''' Sum of NumWilds(True) over the other non-folded seats. The wild-card ladders bet more
    ''' cautiously as this grows.
    ''' </summary>
    Dim m_iNumOtherWilds As Integer = 0
    ''' <summary>
    ''' Largest single NumWilds(True) count among those same seats, used to fold against one
    ''' opponent holding many wilds.
    ''' </summary>
    Dim m_iMaxWildsPlayerShowing As Integer = 0
    ''' <summary>
    ''' Analysis of the deciding player's whole hand; most ladder tests compare against this.
    ''' </summary>
    Dim cph As cPoker.cPokerHand = Nothing
    ''' <summary>
    ''' Strongest analyzed hand among the other seats, possibly adjusted by cPokerGuess. It stays
    ''' Nothing only when Hands has no other seat.
    ''' </summary>
    Dim cphHighShowing As cPoker.cPokerHand = Nothing
    ''' <summary>
    ''' Deciding player's hand analyzed with the same flags as the opponents' hands, so comparing it
    ''' with cph shows whether the rest of the hand adds anything.
    ''' </summary>
    Dim cphMeShowing As cPoker.cPokerHand = Nothing
    ''' <summary>
    ''' True when cphHighShowing ranks at or above cph, so a tie also counts as unbeatable; many
    ''' ladder branches fold or skip raising on it.
    ''' </summary>
    Dim bCantBeatShowing As Boolean = False
    ''' <summary>
    ''' Raises already made this round, copied from the caller so the parameterless ladders can read
    ''' it.
    ''' </summary>
    Dim m_iNumRaises As Integer = 0
    ''' <summary>
    ''' True when cphMeShowing ranks at or above cph, meaning the full hand is no stronger than the
    ''' opponent-style analysis of it.
    ''' </summary>
    Dim m_bShowingIsAll As Boolean
    ''' <summary>
    ''' True on the final card of the current game type; it is set only for the two stud types
    ''' handled in ChooseBet.
    ''' </summary>
    Dim m_bIsLastCard As Boolean
    ''' <summary>
    ''' Seat index of the deciding player, kept so the ladders can test the seat number without a
    ''' parameter.
    ''' </summary>
    Dim m_iCurPlayer As Integer
    ''' <summary>
    ''' Estimate from cPokerGuess.OddsOfBeating, or the 1.1F sentinel when it was not computed. Only
    ''' ChooseBet_72 reads it, and only on streets 6 and 7.
    ''' </summary>
    Dim m_OddsOfBeatingHighestShowing As Single
#End Region


#Region "Public Functions"

    ''' <summary>
    ''' Returns the wager in chips for seat iPlayer: 0 to check or fold, the amount owed to call, or
    ''' more to raise. Bets holds each seat's chips already put in, indexed like Hands, and
    ''' iBetIncrement converts between chips and the units the ladders work in. The steps run in a
    ''' fixed order: gather state, run a ladder, then adjust, clamp and scale.
    ''' </summary>
    Public Function ChooseBet(ByVal iPlayer As Integer, ByVal Hands() As cHand, ByVal Bets() As Integer, ByVal iBetIncrement As Integer, ByVal iNumRaises As Integer, ByVal iWhoBetLast As Integer) As Integer
        Dim iTemp As Integer
        Dim i As Integer

        ' Stored in fields because the ladder subs take no parameters and read these instead.
        m_iNumRaises = iNumRaises
        m_iCurPlayer = iPlayer

        'Find the bet required to match
        Dim iHighestBet As Integer = 0
        ' Highest entry in Bets, starting from 0, so an empty array or only zero or negative bets
        ' means nothing is owed.
        For Each iTemp In Bets
            If iTemp > iHighestBet Then
                iHighestBet = iTemp
            End If
        Next

        iCardsDealt = Hands(iPlayer).CardsDealt
        ' "/" is floating division and CInt rounds halves to even. A shortfall of 25 chips at
        ' increment 10 gives 2.5, which rounds to 2, and 15 gives 1.5, which also rounds to 2.
        ' iBetIncrement must be nonzero, because dividing by zero yields an infinite or NaN value
        ' that CInt cannot convert.
        iBetRequired = CInt((iHighestBet - Bets(iPlayer)) / iBetIncrement)
        ' Default decision is a plain call. The ladders only overwrite it in the branches that
        ' want something else.
        iBet = iBetRequired

        'Get a count of how many other players are still in the game
        iNumOtherPlayers = 0
        ' Reset here because the loop below accumulates into these fields.
        m_iNumOtherWilds = 0
        m_iMaxWildsPlayerShowing = 0

        'Run the analyzer on my own hand
        cph = cPoker.AnalyzeHand(Hands(iPlayer), False, False)

        'Run the analyzer on the highest hand I can see 
        'Keep track of my position, the betting order...
        Dim cHand As cHand
        ' Cleared so a result from the previous decision can never be compared or reused.
        cphHighShowing = Nothing
        cphMeShowing = Nothing
        ' Every seat is visited. The deciding seat supplies cphMeShowing. Every other seat, folded
        ' or not, is analyzed and can become cphHighShowing, while only non-folded seats add to
        ' the opponent and wild counts.
        For i = 0 To Hands.Length - 1
            cHand = Hands(i)

            If i = iPlayer Then
                'We are not competing against ourselves
                cphMeShowing = cPoker.AnalyzeHand(cHand, True, False)
            Else
                'Increment # of players in the game
                If Not cHand.Folded Then
                    iNumOtherPlayers += 1
                    ' NumWilds(True) is evaluated separately for the sum and for the maximum; both
                    ' uses take the same per-seat count.
                    m_iNumOtherWilds += cHand.NumWilds(True)
                    If cHand.NumWilds(True) > m_iMaxWildsPlayerShowing Then
                        m_iMaxWildsPlayerShowing = cHand.NumWilds(True)
                    End If
                End If
                ' When the deciding seat index is below 3, each opponent's analysis is first
                ' passed through cPokerGuess.GuessHand with that opponent's g_Players entry.
                ' CompareTo must be strictly greater than 0 to replace the current leader, so on a
                ' tie the earlier seat's hand stays in cphHighShowing.
                Dim cphNew As cPoker.cPokerHand = cPoker.AnalyzeHand(cHand, True, False)
                'Try and guess what they may have hidden in the hole cards (won't know with wilds).
                If iPlayer < 3 Then cphNew = cPokerGuess.GuessHand(cphNew, g_Players(i))

                'Note that we are not just doing this for the one with the highest hand because 
                'guessing, etc might tip the balance in someone elses favor
                If cphHighShowing Is Nothing Then
                    'First one with showing, store it as the highest showing
                    cphHighShowing = cphNew
                ElseIf cphNew.CompareTo(cphHighShowing) > 0 Then
                    'New high showing, store it as the highest showing
                    cphHighShowing = cphNew
                End If
            End If
        Next

        'can't beat the one showing
        If Not cphHighShowing Is Nothing Then
            ' CompareTo >= 0 makes an exact tie with the strongest other hand count as unbeatable,
            ' not just a stronger one.
            bCantBeatShowing = (cphHighShowing.CompareTo(cph) >= 0)
        Else
            ' No other seat was analyzed, so nothing can be judged stronger than our hand.
            bCantBeatShowing = False
        End If

        ' When this is True, the cards beyond the opponent-style analysis do not improve the hand.
        ' The last-card rule after the ladders uses it to stop raises.
        m_bShowingIsAll = (cphMeShowing.CompareTo(cph) >= 0)

        'Odds are only figured before the last card, otherwise left above 1
        m_OddsOfBeatingHighestShowing = 1.1F
        ' Seats 0 to 3 get an odds estimate while cards remain to be dealt. Otherwise the 1.1F
        ' sentinel stays, which is above any probability, and ChooseBet_72 then skips its
        ' odds-based decisions.
        If iPlayer < 4 AndAlso iCardsDealt < g_cPokerGame.NumCardsToDeal Then
            m_OddsOfBeatingHighestShowing = cPokerGuess.OddsOfBeating(iPlayer, Hands)
        End If

        'Assume not last bet to make
        m_bIsLastCard = False

        'Choose the bet based on
        ' - Actual cards
        ' - Bet Required
        ' - Percentage of game complete
        Select Case g_cPokerGame.GameType
            ' Seven-card stud ladders are split by wild-card count. A NumWildCards value other
            ' than 0, 1 or 2 matches no case, leaving iBet at the default call.
            Case cPokerGame.GAMETYPEENUM.STUD7CARD
                m_bIsLastCard = (iCardsDealt = 7)

                Select Case g_cPokerGame.NumWildCards
                    Case 0
                        ChooseBet_70()
                    Case 1
                        ChooseBet_71()
                    Case 2
                        ChooseBet_72()
                End Select

            ' Five-card stud uses one ladder whatever the wild setting. Any other game type
            ' matches no case, so iBet stays the call and m_bIsLastCard stays False.
            Case cPokerGame.GAMETYPEENUM.STUD5CARD
                m_bIsLastCard = (iCardsDealt = 5)

                ChooseBet_50()

        End Select


        ' On the final card, if the full hand is no better than its opponent-style analysis, a
        ' raise is cut back to a call. A check or fold chosen by the ladder is left alone.
        If m_bIsLastCard AndAlso iBet > iBetRequired AndAlso m_bShowingIsAll Then iBet = iBetRequired

        ' Bluff only when the ladder chose to check with nothing owed. If RandomPercent falls
        ' below the player's BluffPercent, the check becomes a raise drawn from RandomInt(2, 4).
        ' The trimming rule below skips it because nothing is owed.
        If iBet = 0 AndAlso iBetRequired = 0 AndAlso SolsaRia.cMath.RandomPercent < g_Players(iPlayer).BluffPercent Then
            'Player is bluffing, let it ride.
            iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
        ElseIf iBet < iBetRequired AndAlso iBetRequired > 2 Then
            ' Some ladder branches assign a bare amount without adding iBetRequired, e.g.
            ' RandomInt(0, 1) in a raised pot. When more than 2 units are owed and at most two
            ' opponents remain, such a nonzero partial amount becomes a call instead of being
            ' folded further down.
            If iNumOtherPlayers <= 2 AndAlso iBet <> 0 Then iBet = iBetRequired
            If iBet > iBetRequired + 2 AndAlso iNumOtherPlayers < 2 Then
                If iNumRaises > iNumOtherPlayers Then
                    iBet = iBetRequired
                Else
                    iBet = iBetRequired + 2
                End If
            End If
        End If


        'Just call when the extra bet is less than 3 chips
        'and not more than 1/2 iBetrequired
        iTemp = iBet - iBetRequired

        ' Trims small raises into calls. Owing 4 and choosing 6 gives an extra of 2, which is
        ' under 3 and no more than 4 / 2, so the result is a call of 4. Owing 2 and choosing 4
        ' keeps the raise, because 2 exceeds 2 / 2. Opening bets (nothing owed) are never trimmed
        ' here.
        If iBetRequired > 0 AndAlso iBet > iBetRequired AndAlso iTemp < 3 AndAlso iTemp <= iBetRequired / 2 Then
            iBet = iBetRequired
        End If

        'Stay in rather than fold when low on cash
        If iBet < iBetRequired AndAlso g_Players(m_iCurPlayer).Cash < 100 Then
            ' A player with under 100 cash calls rather than folding or leaving a partial amount.
            ' This must run before the zero return and the partial-to-fold step below, which would
            ' otherwise throw the hand away.
            iBet = iBetRequired
        End If

        ' Zero is returned unscaled: a check when nothing is owed, a fold otherwise.
        If iBet = 0 Then Return 0

        ' Any remaining amount below the call cannot be placed as a bet, so it becomes a fold of
        ' 0. Note that the multiplication below then returns 0 too.
        If iBet < iBetRequired Then
            iBet = 0
        End If

        'Make sure extra bet is not more than +4 chips
        iTemp = iBet - iBetRequired
        ' Raises are capped at 4 units over the call; owing 2 and choosing 8 gives an extra of 6,
        ' so the bet becomes 6.
        If iTemp > 4 Then iBet = iBetRequired + 4


        ' Back to chips: 6 units at an increment of 5 returns 30.
        iBet = iBet * iBetIncrement
        Return iBet
    End Function

#End Region

#Region "ChooseBet Routines"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Stud 5
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub ChooseBet_50()

        ' Five-card stud ladder keyed on cards dealt, from 2 to 5. Within each street the branches
        ' test hand ranks from strong to weak, so the first match wins. The number in each
        ' CompareTo is the card rank, with K as 13 and A as 14, as the branch labels show. A card
        ' count outside 2 to 5 leaves the default call.
        Select Case iCardsDealt

            Case 2
                ' The raise range widens with pressure: RandomInt(1, 2) when opening, RandomInt(1,
                ' 3) over an unraised bet, and RandomInt(2, 4) once someone has raised.
                If cph.CompareTo(cPoker.POKERHAND.PAIR, 13) >= 0 Then
                    'High pair, pair of A or K
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    'Medium pair QQ or JJ
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    Else
                        ' This assigns a bare 0 or 1 without adding iBetRequired. With something
                        ' owed it is a partial amount, which ChooseBet later turns into a call
                        ' with two or fewer opponents or low cash, and otherwise into a fold.
                        iBet = SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 7) >= 0 Then
                    'Low pair, 77 to TT
                    If iBetRequired = 0 Then
                        ' Facing any bet, this low pair keeps the default call and never raises.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Pair less than 77
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.HIGH, 14) >= 0 Then
                    'High is an ace 
                    If iBetRequired = 0 Then
                        ' Ace high opens with RandomInt(0, 1). It folds facing more than 2 units
                        ' or after any raise, and otherwise calls 1 or 2 units.
                        iBet = SolsaRia.cMath.RandomInt(0, 1)
                    ElseIf iBetRequired > 2 Then
                        iBet = 0
                    ElseIf m_iNumRaises > 0 Then
                        iBet = 0
                    End If
                Else
                    'High less than A
                    If bCantBeatShowing Then
                        'Fold against a sure winner, 
                        iBet = 0
                    Else
                        ' Reached only when no other seat's hand matches ours. Int of RandomInt(0,
                        ' 2) / 2 is 1 only for a draw of 2 and 0 for a draw of 0 or 1, so opening
                        ' on K high is the rare case. Facing 1 unit the branch still opens from
                        ' that draw, which may leave a partial amount.
                        If cph.CompareTo(cPoker.POKERHAND.HIGH, 13) >= 0 Then
                            'High is a K
                            If iBetRequired > 1 Then
                                'Witholding test since high is a crap shoot already
                                iBet = 0
                            Else
                                'Now and then open with one chip on a K
                                iBet = Int(SolsaRia.cMath.RandomInt(0, 2) / 2)
                            End If
                        Else
                            'High less than K
                            iBet = 0
                        End If
                    End If
                End If


            ' Three-card street. Trips of T or better take the top tier, and pairs are split at K
            ' and at 8.
            Case 3
                If cph.CompareTo(cPoker.POKERHAND.THREE, 10) >= 0 Then
                    'Three of a kind, or better, starts with T
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    'Three of a kind, less than T
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 13) >= 0 Then
                    'Pair, starts with K
                    If iBetRequired = 0 Then
                        'Bet calle once
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        ' Both arms draw RandomInt(1, 2), so a K or A pair raises by the same
                        ' range whether opening or facing a bet, even after raises.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 8) >= 0 Then
                    'Pair, less than K, starts with 8
                    If iBetRequired = 0 Then
                        ' An 8 to Q pair opens only when no showing hand matches it, and otherwise
                        ' checks. It calls 1 or 2 units owed and folds to more.
                        If Not bCantBeatShowing Then iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf iBetRequired > 2 Then
                        iBet = 0
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Pair less than 8
                    'open with a boost, but not more
                    If iBetRequired = 0 Then
                        ' A pair below 8 behaves like the tier above but opens with only
                        ' RandomInt(0, 1).
                        If Not bCantBeatShowing Then iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        'we never call more than a raise
                    ElseIf iBetRequired > 2 Then
                        iBet = 0
                    End If
                Else
                    'High Card only three card
                    'Not making a flush or a straight
                    'Can we beat the other guys three card?
                    If bCantBeatShowing Then
                        'Fold against a sure winner, this is just bad hand.
                        iBet = 0
                    Else
                        'The showing doesn't beat us
                        If cph.CompareTo(cPoker.POKERHAND.HIGH, 14) >= 0 Then
                            'Slightly bluff at ace high once in awhile.
                            If iBetRequired = 0 AndAlso SolsaRia.cMath.RandomPercent > 75 Then
                                ' Ace high opens one unit only when RandomPercent exceeds 75.
                                ' Otherwise the default stands: a check, or a call of whatever is
                                ' owed when no showing hand matches ours.
                                iBet = 1
                            End If
                        Else 'High less than A
                            iBet = 0
                        End If 'High less than A
                    End If 'Showing is higher than my hand

                End If


            ' Four-card street: made hands first, then four-card flush and straight draws, and
            ' everything else folds.
            Case 4
                If cph.CompareTo(cPoker.POKERHAND.FOUR, 0) >= 0 Then
                    'Four of a kind or better 
                    'Bet big whenever possible, risk folding
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    'Three of a kind or better
                    If iBetRequired = 0 Then
                        ' The empty branches leave iBet at iBetRequired, so trips facing a
                        ' stronger showing hand check or call rather than fold.
                        If bCantBeatShowing Then
                            'Check the curent showing first
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        End If
                    Else
                        If bCantBeatShowing Then
                            'Check the curent showing first
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 9) >= 0 Then
                    'Two Pair, starts with 9s or better
                    If iBetRequired = 0 Then
                        ' Like the trips tier, this branch assigns nothing when a showing hand
                        ' matches ours, so iBet keeps its default check or call.
                        If bCantBeatShowing Then
                            'Fold against a sure winner, this is just bad hand.
                        Else
                            'Might Win
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        End If
                    Else
                        If bCantBeatShowing Then
                            'Fold against a sure winner, this is just bad hand.
                        Else
                            'Might Win
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 0) >= 0 Then
                    'Two Pair, less than 9s
                    If iBetRequired = 0 Then
                        If bCantBeatShowing Then
                            'Fold against a sure winner, this is just bad hand.
                        Else
                            'Might Win
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                        End If
                    Else
                        If bCantBeatShowing Then
                            'Fold against a sure winner, this is just bad hand.
                        Else
                            'Might Win
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        End If
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 14) >= 0 Then
                    'Pair of Aces
                    If iBetRequired = 0 AndAlso Not bCantBeatShowing Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    ElseIf cphHighShowing.CompareTo(cPoker.POKERHAND.TWOPAIR, 0) >= 0 Then
                        'but not wager on won't be able to beat
                        iBet = 0
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 10) >= 0 Then
                    'Pair of Tens or higher
                    'last bet if bluff won't be able to beat
                    If bCantBeatShowing Then
                        'Fold against a sure winner, this is just bad hand.
                        iBet = 0
                    Else
                        'Aces showing beat us
                        If cphHighShowing.CompareTo(cPoker.POKERHAND.PAIR, 14) >= 0 Then
                            iBet = 0
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Pair less than tens
                    If iBetRequired > 2 Then
                        iBet = 0
                    Else
                        'last bet won't be able to beat
                        If cphHighShowing.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                            iBet = 0
                        End If
                    End If
                ElseIf cph.iMaxInOneSuit = 4 Then
                    'Four to a flush
                    If iBetRequired = 0 AndAlso SolsaRia.cMath.RandomPercent > 75 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                    End If
                ElseIf cph.iMaxInRow = 4 Then
                    'Four to a straight
                    If iBetRequired = 0 AndAlso SolsaRia.cMath.RandomPercent > 75 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 3)
                    End If
                Else
                    ' Anything else on the fourth card folds, even when nothing is owed.
                    iBet = 0
                End If

            Case 5
                ' The fifth card completes the hand, so a showing hand at least as strong folds
                ' before any rank is checked.
                If bCantBeatShowing Then
                    'Fold against a sure winner, this is just bad hand.
                    iBet = 0
                ElseIf cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 11) >= 0 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    ' A J pair or better folds after two raises. In an unraised round it opens
                    ' with one unit or calls plus RandomInt(0, 1); after exactly one raise it just
                    ' calls.
                    If m_iNumRaises >= 2 Then
                        iBet = 0
                    ElseIf m_iNumRaises = 0 Then
                        If iBetRequired = 0 Then
                            iBet = 1
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If
                Else
                    ' Below a J pair the final street folds.
                    iBet = 0
                End If

        End Select


    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Stud 7, no wilds
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub ChooseBet_70()

        ' Seven-card stud with no wilds, streets 3 to 7. The same default-call pattern applies,
        ' and the later streets rely more on bCantBeatShowing.
        Select Case iCardsDealt
            Case 3
                ' Trips of 8 or better: RandomInt(1, 2) to open, RandomInt(1, 3) over an unraised
                ' bet, and RandomInt(2, 4) after a raise.
                If cph.CompareTo(cPoker.POKERHAND.THREE, 8) >= 0 Then
                    'Three of a kind, starts with 8
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    'Three of a kind, less than 8
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        ' Unlike the tier above, weaker trips draw the wider RandomInt(1, 4) when
                        ' unraised and a narrower range after a raise.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 13) >= 0 Then
                    'Pair, starts with K
                    If iBetRequired = 0 Then
                        'Bet calle once
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 10) >= 0 Then
                    'Pair, TT to QQ
                    If m_iNumRaises > 0 Then
                        'Max bet is raise once here
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    ElseIf iBetRequired = 0 Then
                        ' Opening with TT to QQ bets a bare RandomInt(1, 2), which is right
                        ' because nothing is owed. With a bet owed and no raise, the default call
                        ' stands.
                        iBet = SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Pair less than TT
                    'we never call more than a raise
                    If iBetRequired > 0 AndAlso m_iNumRaises = 0 Then
                        ' Below TT: calls plus RandomInt(0, 1) over an unraised bet, opens with
                        ' RandomInt(0, 1), and after a raise just calls.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    ElseIf iBetRequired = 0 Then
                        iBet = SolsaRia.cMath.RandomInt(0, 1)
                    End If
                Else
                    'High Card only three card
                    If cph.iMaxInOneSuit = 3 AndAlso iBetRequired <= 2 Then
                        'Three to a flush, stay in
                    ElseIf cph.iMaxInRow = 3 AndAlso iBetRequired <= 2 Then
                        'Three to a straight, stay in
                    Else
                        ' Three-card flush or straight draws owing 2 units or less stay in through
                        ' the empty branches above. Otherwise ace high calls up to 1 unit owed and
                        ' folds to 2 or more, and anything lower folds.
                        If cph.CompareTo(cPoker.POKERHAND.HIGH, 14) >= 0 Then
                            If iBetRequired >= 2 Then
                                iBet = 0
                            End If
                        Else
                            iBet = 0
                        End If
                    End If
                End If

            Case 4
                ' Fourth card: trips split at J, two pair split at J, then cheap four-card draws.
                If cph.CompareTo(cPoker.POKERHAND.THREE, 11) >= 0 Then
                    'Three of a kind, J or better
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    'Three of a kind, less than J
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + 1
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 11) >= 0 Then
                    'Two Pair of J or better
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 0) >= 0 Then
                    'Two pair, less than J
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.iMaxInOneSuit = 4 AndAlso iBetRequired <= 1 Then
                    'Four to a flush.
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 3)
                ElseIf cph.iMaxInRow = 4 AndAlso iBetRequired <= 1 Then
                    'Four to a straight
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                ElseIf cph.iMaxInOneSuit = 3 AndAlso iBetRequired <= 1 Then
                    'Three to a flush, stay in
                Else
                    ' Reached by hands with no two pair and no cheap draw; a three-card flush with
                    ' at most 1 unit owed stays in through the empty branch above. Facing more
                    ' than 2 units it folds; ace high folds only against a matching showing hand,
                    ' and anything lower folds.
                    If iBetRequired > 2 Then
                        iBet = 0
                    ElseIf cph.CompareTo(cPoker.POKERHAND.HIGH, 14) >= 0 Then
                        'Ace High
                        If bCantBeatShowing Then
                            iBet = 0
                        End If
                    Else
                        iBet = 0
                    End If
                End If


            Case 5
                ' Fifth card: made flushes and straights raise, and trips and two pair of 9 or
                ' better raise only when no showing hand matches them.
                If cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                    'A flush 
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                    'Straight 
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 9) >= 0 Then
                    ''Three of a kind, 9 or better
                    If iBetRequired > 0 Then
                        'Bet call once, if showing isn't a winner
                        If Not bCantBeatShowing Then iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 3)
                    Else
                        ' When a showing hand matches, trips or two pair of 9 or better skip only
                        ' the raise; iBet keeps the default check or call rather than folding.
                        If Not bCantBeatShowing Then iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 9) >= 0 Then
                    ''Two pair, 9 or better
                    If iBetRequired > 0 Then
                        If Not bCantBeatShowing Then iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        If Not bCantBeatShowing Then iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf bCantBeatShowing Then
                    ' From here down, a showing hand at least as strong as ours folds before
                    ' weaker pairs or draws are considered.
                    iBet = 0
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    If iBetRequired = 0 Then
                        If Not bCantBeatShowing Then iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.iMaxInOneSuit = 4 Then
                    'Four to a flush
                    If iBetRequired = 0 Then
                        ' Four-card draws open with a small bet, and facing a bet they call
                        ' whatever is owed.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.iMaxInRow = 4 Then
                    'Four to a straight
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                Else
                    ' Nothing better than a weak pair or high card folds here.
                    iBet = 0
                End If


            Case 6
                ' Sixth card: each made hand raises only when no showing hand matches it;
                ' otherwise the default call stands, even after raises.
                If cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                    'full house or better
                    If Not bCantBeatShowing Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                    'straight or better
                    If Not bCantBeatShowing Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    'Three of a kind
                    If Not bCantBeatShowing Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 11) >= 0 Then
                    'Two pair, J or better
                    If m_iNumRaises = 0 Then
                        ' Two pair of J or better raises only in an unraised round against no
                        ' matching showing hand. A raised round keeps the call.
                        If Not bCantBeatShowing Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    'Pair, J or better
                    If m_iNumRaises = 0 Then
                        If Not bCantBeatShowing Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                        End If
                    End If
                ElseIf cph.iMaxInOneSuit = 4 Then
                    'Four to a flush, stay in
                Else
                    ' Remaining hands fold against a matching showing hand or with less than a
                    ' pair. A weaker pair calls, as does a four-card flush through the empty
                    ' branch above.
                    If bCantBeatShowing Then
                        iBet = 0
                    ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) < 0 Then
                        'High card x
                        iBet = 0
                    End If
                End If

            Case 7
                ' Last card: a matching or stronger showing hand folds before any rank is checked.
                If bCantBeatShowing Then
                    iBet = 0
                ElseIf cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                    'FullHouse or better
                    If iBetRequired >= 3 Then
                        ' A full house or better scales the raise with what is owed: RandomInt(3,
                        ' 4) when 3 or more units are owed, RandomInt(1, 3) for 1 or 2, and
                        ' RandomInt(1, 2) when opening.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                    ElseIf iBetRequired >= 1 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else

                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                    'Flush
                    If iBetRequired >= 1 Then
                        ' A flush facing a bet raises through at most one earlier raise, and after
                        ' two or more it just calls.
                        If m_iNumRaises <= 1 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 3)
                        End If
                    Else
                        'Flush X, be aggresive
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                    'Straight
                    If iBetRequired >= 1 Then
                        If m_iNumRaises <= 1 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        End If
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                Else

                    ' Trips of T or better facing 3 or more units fold only after two raises and
                    ' otherwise call. With 1 or 2 units owed they raise only in an unraised round,
                    ' and they always raise when opening.
                    If cph.CompareTo(cPoker.POKERHAND.THREE, 10) >= 0 Then
                        'Three of a kind, T or better
                        If iBetRequired >= 3 Then
                            If m_iNumRaises >= 2 Then
                                iBet = 0
                            End If

                        ElseIf iBetRequired >= 1 Then
                            If m_iNumRaises = 0 Then
                                iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                            End If
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        End If
                    ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                        'Three of a kind, less than T
                        If iBetRequired >= 2 Then
                            ' Trips below T use the same pattern with the fold threshold lowered
                            ' to 2 units owed.
                            If m_iNumRaises >= 2 Then
                                iBet = 0
                            End If

                        ElseIf iBetRequired >= 1 Then
                            If m_iNumRaises = 0 Then
                                iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                            End If
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                        End If

                    ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                        'Pair of JJ to AA
                        If m_iNumRaises >= 2 OrElse iBetRequired >= 2 Then
                            ' A J pair or better folds after two raises or to 2 or more units
                            ' owed. Otherwise it calls 1 unit owed and opens with RandomInt(0, 1).
                            ' A pair below J matches none of these tests and keeps the default
                            ' call.
                            iBet = 0
                        ElseIf m_iNumRaises = 0 Then
                            If iBetRequired = 0 Then
                                iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                            End If

                        End If

                    ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) < 0 Then
                        'Less than a pair
                        iBet = 0

                    End If
                End If

        End Select


    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Stud 7, 1 wild
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub ChooseBet_71()

        ' Seven-card stud with NumWildCards of 1. cph.iNumWilds counts wilds in the player's full
        ' hand, and m_iNumOtherWilds sums those counted on other seats. Several branches let a
        ' raised round continue only when RandomPercent beats a high threshold, which makes
        ' re-raises rare.
        Select Case iCardsDealt
            Case 3
                ' Two or more wilds among the first three cards raise by at least one unit whether
                ' or not anything is owed.
                If cph.iNumWilds >= 2 Then
                    'Two or more wilds
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 8) >= 0 Then
                    'Three of a kind, 8 or better
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 90 Then
                        ' Once someone has raised, trips continue raising only when RandomPercent
                        ' exceeds 90, and otherwise call.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 14) >= 0 Then
                    'Pair of Aces
                    If iBetRequired = 0 Then
                        'Max begin bet 2 with a wild
                        If cph.iNumWilds = 1 Then
                            ' A wild among the aces widens the opening bet from RandomInt(0, 1) to
                            ' RandomInt(0, 2).
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                        Else
                            'Max begin bet 1 with no wilds
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 95 Then
                        'Max raise one unless you think others may just call again and again
                        If iBetRequired < 2 Then
                            ' Facing 2 or more units, the aces call instead of raising; a raised
                            ' round without the rare random pass also calls.
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    'Pair, starts with a jack or better
                    If iBetRequired > 3 Then
                        'can't win on the last card starting at 4 bets
                        iBet = 0
                    ElseIf iBetRequired = 0 Then
                        ' A J to K pair folds to 4 or more units, and otherwise opens or raises by
                        ' RandomInt(0, 1).
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 95 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)

                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Pair, less than a jack
                    If iBetRequired > 2 OrElse m_iNumRaises > 1 Then
                        'can't win on the last card starting at 3 bets
                        iBet = 0
                    ElseIf iBetRequired = 0 Then
                        'Bluff now and then
                        If SolsaRia.cMath.RandomPercent > 90 Then
                            ' A pair below J opens only when RandomPercent exceeds 90. It folds to
                            ' 3 or more units or a second raise, and otherwise calls.
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.HIGH, 14) = 0 Then
                    'A high 
                    If iBetRequired > 1 OrElse m_iNumRaises > 0 Then
                        ' Exactly ace high (CompareTo equal to 0) calls at most 1 unit in an
                        ' unraised round.
                        iBet = 0
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.HIGH, 14) < 0 Then
                    ' Anything ranking below ace high folds.
                    iBet = 0
                ElseIf m_iNumRaises > 1 Then
                    ' Hands that passed none of the tests above fold after two raises and
                    ' otherwise call.
                    iBet = 0
                End If


            Case 4
                ' More than two wilds are treated like four of a kind; both raise at least one
                ' unit at any bet size.
                If cph.iNumWilds > 2 OrElse cph.CompareTo(cPoker.POKERHAND.FOUR, 0) >= 0 Then
                    'Four of a kind
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                    End If

                ElseIf cph.iNumWilds = 2 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    ElseIf iBetRequired <= 2 AndAlso m_iNumOtherWilds = 0 Then
                        ' Two wilds raise by RandomInt(1, 2) when 1 or 2 units are owed and no
                        ' other seat has wilds. Otherwise the RandomInt(0, 2) draw may amount to a
                        ' plain call.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 10) >= 0 Then
                    'Three of a kind  
                    If iBetRequired = 0 Then
                        ' Opening with trips of T or better bets a wider range against three or
                        ' more opponents.
                        If iNumOtherPlayers < 3 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        End If
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 85 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.iNumWilds = 1 Then
                    'Sandbag against players with 2 wilds
                    If m_iNumOtherWilds >= 2 Then
                        ' One wild against opponents holding two or more wilds calls anything
                        ' under 4 units without raising, and folds to 4 or more.
                        If iBetRequired >= 4 Then
                            'starting at 4 bets, it is not hidden with one wild man
                            iBet = 0
                        End If
                    ElseIf iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 90 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 11) >= 0 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 85 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    'Three of a kind less than T
                    If iBetRequired = 0 Then
                        ' No hand with iNumWilds of 1, 2 or more than 2 gets this far. Weaker
                        ' trips open or raise by only RandomInt(0, 1).
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 85 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 13) >= 0 Then
                    'Pair starts with a king or better
                    If m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 85 Then
                        If iBetRequired < 2 Then
                            ' A K pair or better calls 2 or more units without raising. A raised
                            ' round lets it raise only when RandomPercent exceeds 85.
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    'Pair of J or Q
                    If iBetRequired > 2 Then
                        ' A J or Q pair folds to more than 2 units, and otherwise follows the same
                        ' rule as the K pair.
                        iBet = 0
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 85 Then
                        If iBetRequired < 2 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 8) >= 0 Then
                    'Pair 8 to T, play only for bluffing
                    If iBetRequired >= 2 OrElse m_iNumRaises > 1 Then
                        ' A pair of 8 to T folds to 2 or more units or a second raise. It opens
                        ' only when RandomPercent exceeds 95, and otherwise calls 1 unit.
                        iBet = 0
                    ElseIf iBetRequired = 0 Then
                        If SolsaRia.cMath.RandomPercent > 95 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Less than 8 pair
                    If iBetRequired >= 2 OrElse m_iNumRaises > 0 Then
                        ' A pair below 8 calls only a single unit in an unraised round.
                        iBet = 0
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.HIGH, 14) = 0 Then
                    'Ace high
                    If iBetRequired >= 1 OrElse m_iNumRaises > 0 Then
                        ' Ace high folds as soon as anything is owed or raised, and otherwise
                        ' checks.
                        iBet = 0
                    End If
                Else
                    iBet = 0

                End If


            Case 5
                ' Three or more wilds raise by RandomInt(1, 4) at any bet size.
                If cph.iNumWilds >= 3 Then
                    'Trips or better
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                ElseIf cph.CompareTo(cPoker.POKERHAND.FOUR, 0) >= 0 Then
                    'Four of a kind
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                ElseIf cph.iNumWilds = 2 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                    'Fullhouse or better
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                    'Flush or better
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                    ElseIf iBetRequired = 1 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                    'Straight or better
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    'Three of a kind
                    If iBetRequired = 0 Then
                        'Open bigger when no one else has wilds
                        If m_iNumOtherWilds < 1 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 10) >= 0 Then
                    'Two pair, T or better
                    If m_iNumRaises = 0 AndAlso m_iNumOtherWilds < 1 Then
                        ' Two pair of T or better raises only in an unraised round with no wilds
                        ' on other seats, and otherwise calls.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.iMaxInOneSuit = 4 AndAlso cph.iMaxInRow = 4 Then
                    'Four to a flush and four to a straight
                    If m_iNumOtherWilds < 1 Then
                        ' Four to both a flush and a straight raises by RandomInt(1, 2) when under
                        ' 2 units are owed and no other seat has wilds; every other case calls.
                        If iBetRequired < 2 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        End If

                    End If
                ElseIf cph.iMaxInOneSuit = 4 Then
                    ' A four-card flush opens small, and facing a bet it calls whatever is owed.
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If

                Else

                    If cph.iMaxInRow = 4 Then
                        If iBetRequired = 0 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 0) >= 0 Then
                        'Two Pair less than T
                        If iBetRequired >= 2 OrElse m_iNumRaises > 0 OrElse iNumOtherPlayers > 2 Then
                            ' Two pair below T folds to 2 or more units, any raise, or more than
                            ' two opponents.
                            iBet = 0
                        End If
                    ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                        'Pair JJ or better
                        If iBetRequired >= 2 OrElse m_iNumRaises > 0 OrElse iNumOtherPlayers > 3 Then
                            ' A J pair or better folds to 2 or more units, any raise, or more than
                            ' three opponents, and otherwise calls.
                            iBet = 0
                        End If
                    ElseIf cph.iNumWilds = 1 Then
                        ' One wild with neither two pair nor a J pair folds to 2 or more units, a
                        ' second raise, or more than three opponents.
                        If iBetRequired >= 2 OrElse m_iNumRaises > 1 OrElse iNumOtherPlayers > 3 Then
                            iBet = 0
                        End If
                    Else
                        'High or less than a pair of J, fold here
                        iBet = 0
                    End If
                End If


            Case 6
                ' Sixth card: five of a kind and three or more wilds always raise, while full
                ' houses and two wilds raise only when no showing hand matches.
                If cph.CompareTo(cPoker.POKERHAND.FIVE, 0) >= 0 Then
                    'Five of a kind
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                ElseIf cph.iNumWilds >= 3 Then
                    'Three or more wilds
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                ElseIf cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                    'Full house
                    If Not bCantBeatShowing Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    End If
                ElseIf cph.iNumWilds = 2 Then
                    If Not bCantBeatShowing Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                    'Flush, best hand
                    If bCantBeatShowing Then
                        ' A flush against a matching showing hand calls up to 2 units and folds to
                        ' more.
                        If iBetRequired > 2 Then
                            iBet = 0
                        End If
                    ElseIf iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    ElseIf iNumOtherPlayers >= 3 Then
                        ' With three or more opponents, the flush raises by RandomInt(0, 1)
                        ' instead of RandomInt(0, 3).
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                    'Straight, best hand
                    If bCantBeatShowing Then
                        If iBetRequired > 2 Then
                            iBet = 0
                        End If
                    ElseIf iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    'Three of a kind
                    If bCantBeatShowing Then
                        If iBetRequired > 1 Then
                            iBet = 0
                        End If
                    ElseIf iNumOtherPlayers < 3 Then
                        ' Trips raise only against fewer than three opponents, and against more
                        ' they call. Against a matching showing hand they call 1 unit and fold to
                        ' more.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 11) >= 0 Then
                    'Two pair, J or better
                    If iBetRequired = 0 Then
                        ' Two pair of J or better opens with RandomInt(0, 1) and calls any bet.
                        ' When two or more wilds sit on other seats, the next branch folds every
                        ' weaker hand.
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf m_iNumOtherWilds >= 2 Then
                    'Two pair beats a pair vs a one card draw so only bluffing
                    iBet = 0
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    'Jacks or better
                    If m_iNumRaises > 0 Or iNumOtherPlayers > 2 Or iBetRequired > 1 Then
                        ' Or evaluates every operand: any raise, more than two opponents, or more
                        ' than 1 unit owed folds the J pair.
                        iBet = 0
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Pair less than Jacks
                    If m_iNumRaises > 0 Or iNumOtherPlayers > 1 Or iBetRequired > 1 Then
                        ' A pair below J folds with more than one opponent, any raise, or more
                        ' than 1 unit owed.
                        iBet = 0
                    End If
                Else
                    'Less than a pair
                    iBet = 0
                End If

            Case 7
                ' Last card: a matching showing hand folds first.
                If bCantBeatShowing Then
                    iBet = 0
                ElseIf cph.CompareTo(cPoker.POKERHAND.FIVE, 0) >= 0 Then
                    'Five of a kind
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                ElseIf cph.CompareTo(cPoker.POKERHAND.FOUR, 0) >= 0 Then
                    'Four of a kind
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                ElseIf cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                    ' A full house raises against fewer than four opponents or when opening, and
                    ' otherwise calls.
                    If iNumOtherPlayers < 4 OrElse iBetRequired = 0 Then
                        'Full
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                    ' A flush folds to 4 or more units. It raises when the field size or an
                    ' opening allows and fewer than two raises have been made, and otherwise
                    ' calls.
                    If iBetRequired >= 4 Then
                        iBet = 0
                    ElseIf iNumOtherPlayers <= 4 OrElse iBetRequired = 0 Then
                        If m_iNumRaises < 2 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                    'Straight
                    If iBetRequired >= 3 Then
                        ' A straight folds to 3 or more units. It raises against three or fewer
                        ' opponents or when opening, and otherwise calls.
                        iBet = 0
                    ElseIf iNumOtherPlayers <= 3 OrElse iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 10) >= 0 Then
                    'Three of a kind, T or better
                    If iNumOtherPlayers > 2 Then
                        ' Trips of T or better fold against more than two opponents. They open
                        ' only in an unraised round, and otherwise call.
                        iBet = 0
                    ElseIf iBetRequired = 0 AndAlso m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf m_iNumOtherWilds >= 2 Then
                    'Never bluff when 2 others play wild
                    iBet = 0

                ElseIf iNumOtherPlayers > 1 AndAlso iBetRequired > 1 Then
                    ' From here down, more than one opponent combined with more than 1 unit owed
                    ' folds before weaker trips or two pair are considered.
                    iBet = 0
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    If iBetRequired = 0 AndAlso m_iNumRaises = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 11) >= 0 Then
                    If iBetRequired = 0 Then
                        If m_iNumRaises = 0 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If
                ElseIf m_iNumOtherWilds >= 1 OrElse iNumOtherPlayers > 1 Then
                    ' Below two pair of J, the hand continues only against a single opponent with
                    ' no wilds on other seats.
                    iBet = 0
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 0) >= 0 Then
                    'Two pair less than J with no other wilds out
                    If iBetRequired > 1 OrElse m_iNumRaises > 0 OrElse m_iNumOtherWilds > 0 Then
                        ' Two pair below T folds to more than 1 unit or any raise. It opens with
                        ' RandomInt(0, 1), and calls 1 unit owed in an unraised round.
                        iBet = 0
                    ElseIf iBetRequired = 0 AndAlso iNumOtherPlayers < 2 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    'Pair of J or better with no other wilds out
                    If iBetRequired > 1 OrElse m_iNumRaises > 0 OrElse m_iNumOtherWilds > 0 Then
                        iBet = 0
                    ElseIf iBetRequired = 0 AndAlso iNumOtherPlayers < 2 Then
                        ' A J pair or better follows the same rule but opens with up to
                        ' RandomInt(0, 2).
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                Else
                    'must drop all other hands
                    iBet = 0

                End If


        End Select


    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Stud 7, 2 wilds
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub ChooseBet_72()

        ' Seven-card stud with NumWildCards of 2. Early streets weigh the player's own wild count
        ' first. Streets 6 and 7 consult m_OddsOfBeatingHighestShowing before falling back to the
        ' rank ladder.
        Select Case iCardsDealt
            Case 3
                ' Three wilds among the first three cards raise by RandomInt(1, 4) at any bet
                ' size.
                If cph.iNumWilds >= 3 Then
                    'Three wilds
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                ElseIf cph.iNumWilds = 2 Then
                    ' Two wilds raise only by RandomInt(0, 2) when other seats hold more than two
                    ' wilds, and otherwise by at least one unit.
                    If m_iNumOtherWilds > 2 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If

                ElseIf cph.iNumWilds = 1 Then
                    ' One wild against many opposing wilds only opens; with something owed it
                    ' calls.
                    If m_iNumOtherWilds > 2 Then
                        If iBetRequired = 0 Then iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    Else
                        If iBetRequired = 0 Then
                            'Beginning of the round
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 97 Then
                            ' In a raised round, one wild raises again only when RandomPercent
                            ' exceeds 97, and otherwise calls.
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 8) >= 0 Then
                    'Three of a kind, 8 or better
                    If iBetRequired = 0 Then
                        'Beginning of the round
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 85 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 13) >= 0 Then
                    'High pair, K or A
                    If m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 90 Then
                        ' A K or A pair raises only when under 2 units are owed. A raised round
                        ' also needs RandomPercent above 90, and otherwise the hand calls.
                        If iBetRequired < 2 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    'Pair of J or Q
                    If iBetRequired > 2 Then
                        ' A J or Q pair folds to more than 2 units, opens with RandomInt(0, 1),
                        ' and otherwise calls.
                        iBet = 0
                    ElseIf iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Pair less than a J
                    If iBetRequired > 2 OrElse m_iNumRaises > 1 Then
                        ' A pair below J folds to more than 2 units or a second raise, and opens
                        ' only when RandomPercent exceeds 95.
                        iBet = 0
                    ElseIf iBetRequired = 0 AndAlso SolsaRia.cMath.RandomPercent > 95 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.HIGH, 14) = 0 Then
                    'Ace high
                    If iBetRequired > 1 OrElse m_iNumRaises > 1 Then
                        ' Ace high folds to 2 or more units or a second raise, and otherwise
                        ' calls.
                        iBet = 0
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.HIGH, 14) < 0 Then
                    'Less than Ace fold!
                    iBet = 0
                ElseIf m_iNumRaises > 1 Then
                    ' Hands that passed none of the tests above fold after two raises and
                    ' otherwise call.
                    iBet = 0
                End If



            Case 4
                If cph.iNumWilds >= 3 Then
                    If iBetRequired > 0 Then
                        ' RandomIntWeighted picks the raise over the call from the given range
                        ' using the listed weights. Opening draws from the narrower 1 to 3 range.
                        iBet = iBetRequired + SolsaRia.cMath.RandomIntWeighted(1, 4, 25, 40, 25, 10, 100)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomIntWeighted(1, 3, 35, 50, 15, 100, 100)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.FOUR, 0) >= 0 Then
                    'Four of a kind
                    If iBetRequired > 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf cph.iNumWilds = 2 Then
                    'Bet more than one
                    If iBetRequired = 0 Then
                        ' Two wilds open with a weighted 1 or 2 unit bet. Facing a bet in a raised
                        ' round, the weighted 0 to 2 raise goes through only when RandomPercent
                        ' exceeds 96, and otherwise the hand calls.
                        iBet = iBetRequired + SolsaRia.cMath.RandomIntWeighted(1, 2, 50, 50, 100, 100, 100)
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 96 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomIntWeighted(0, 2, 50, 30, 20, 100, 100)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 11) >= 0 Then
                    If iBetRequired = 0 Then
                        ' Trips of J or better open with a weighted 1 or 2 units, and raise in a
                        ' raised round only on the rare RandomPercent pass.
                        iBet = iBetRequired + SolsaRia.cMath.RandomIntWeighted(1, 2, 60, 40, 100, 100, 100)
                    ElseIf m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 95 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 14) >= 0 Then
                    'Pair of Aces
                    If iBetRequired = 0 Then
                        ' The aces bet only when opening. Facing any bet they keep the default
                        ' call.
                        If m_iNumRaises = 0 OrElse SolsaRia.cMath.RandomPercent > 95 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomIntWeighted(1, 2, 65, 35, 100, 100, 100)
                        End If
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 11) >= 0 Then
                    'Pair of J to K
                    If iBetRequired > 2 OrElse m_iNumRaises > 1 Then
                        ' A J to K pair folds to more than 2 units or a second raise, opens only
                        ' when RandomPercent exceeds 95, and otherwise calls.
                        iBet = 0
                    ElseIf iBetRequired = 0 AndAlso SolsaRia.cMath.RandomPercent > 95 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.PAIR, 0) >= 0 Then
                    'Pair less than J
                    If iBetRequired >= 2 OrElse m_iNumRaises >= 1 Then
                        ' A pair below J folds to 2 or more units or any raise, and otherwise
                        ' calls.
                        iBet = 0
                    End If

                ElseIf cph.CompareTo(cPoker.POKERHAND.HIGH, 14) < 0 Then
                    'Less than Ace fold!
                    iBet = 0
                ElseIf m_iNumRaises > 1 Then
                    iBet = 0
                End If


            Case 5
                If cph.CompareTo(cPoker.POKERHAND.FIVE, 0) >= 0 Then
                    'Five of a kind
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                ElseIf cph.iNumWilds > 3 Then
                    ' More than three wilds raise by RandomInt(1, 4), and exactly three by
                    ' RandomInt(1, 3), regardless of what is owed.
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 4)
                ElseIf cph.iNumWilds = 3 Then
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                ElseIf cph.CompareTo(cPoker.POKERHAND.FOUR, 0) >= 0 Then
                    iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                ElseIf cph.iNumWilds = 2 Then
                    ' Both arms draw RandomInt(0, 2), so two wilds raise by the same range whether
                    ' or not anything is owed.
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                    'Fullhouse
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 3)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                    'Flush
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    End If
                    ' A flush made with two or more wilds adds one more unit on top of the drawn
                    ' raise.
                    If cph.iNumWilds >= 2 Then iBet = iBet + 1
                ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 11) >= 0 Then
                    If iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                    Else
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                    ' A straight of J or better with two or more wilds never stays at a plain
                    ' call: a zero draw is bumped to one unit over iBetRequired.
                    If (iBet = iBetRequired And cph.iNumWilds >= 2) Then iBet = iBetRequired + 1
                ElseIf cph.iMaxInOneSuit = 4 AndAlso cph.iMaxInRow = 4 Then
                    ' Four to a straight flush opens with RandomInt(1, 2), and facing a bet it
                    ' calls.
                    If iBetRequired = 0 Then
                        'Four to a straight flush
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                    ' Trips fold to more than 2 units, open with RandomInt(0, 1), and otherwise
                    ' call.
                    If iBetRequired > 2 Then
                        iBet = 0
                    ElseIf iBetRequired = 0 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                    End If
                ElseIf cph.iNumWilds = 1 Then
                    ' One wild without trips or better folds to 2 or more units, a second raise,
                    ' or more than three opponents.
                    If iBetRequired >= 2 OrElse m_iNumRaises >= 2 OrElse iNumOtherPlayers > 3 Then
                        iBet = 0
                    End If
                ElseIf cph.CompareTo(cPoker.POKERHAND.TWOPAIR, 10) >= 0 Then
                    ' Two pair of T or better calls 1 unit and folds to more.
                    If iBetRequired > 1 Then
                        iBet = 0
                    End If
                Else
                    ' Everything weaker folds on the fifth card.
                    iBet = 0

                End If


            Case 6
                ' fInstinct records whether the odds estimate already made the decision. When it
                ' stays False, the rank ladder below decides instead.
                Dim fInstinct As Boolean = False
                ' The 1.1F sentinel, widened to Double for this comparison, is slightly above the
                ' Double literal 1.1, so an estimate that was never computed fails the test and
                ' the ladder decides. For example, 0.98 raises by RandomInt(1, 2), while 0.5 lies
                ' between the fold and raise thresholds and also goes to the ladder.
                If m_OddsOfBeatingHighestShowing < 1.1 Then
                    If m_OddsOfBeatingHighestShowing < 0.35 Then
                        iBet = 0
                        fInstinct = True
                    ElseIf m_OddsOfBeatingHighestShowing > 0.991 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        fInstinct = True
                    ElseIf m_OddsOfBeatingHighestShowing > 0.97 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        fInstinct = True
                    ElseIf m_OddsOfBeatingHighestShowing > 0.96 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        fInstinct = True
                    End If
                End If

                If fInstinct = False Then
                    ' Five and four of a kind are tested before the opponent-wild checks, so they
                    ' raise even when another seat holds three or more wilds.
                    If cph.CompareTo(cPoker.POKERHAND.FIVE, 0) >= 0 Then
                        'Five of a kind
                        If iBetRequired < 2 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                        End If
                    ElseIf cph.CompareTo(cPoker.POKERHAND.FOUR, 0) >= 0 Then
                        If iBetRequired < 2 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                        End If
                    ElseIf m_iMaxWildsPlayerShowing >= 3 Then
                        'A player showing three wilds is too strong
                        iBet = 0
                    ElseIf cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                        ' A full house reaches here only when no remaining opponent has three or
                        ' more wilds. Facing 2 or more units it raises by RandomInt(0, 1) before a
                        ' second raise and calls after.
                        If iBetRequired < 2 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        ElseIf m_iNumRaises < 2 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    ElseIf cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                        ' A flush against a matching showing hand, or against three or more
                        ' opposing wilds, calls up to 2 units and folds to more. Otherwise it
                        ' opens with RandomInt(0, 2) or calls.
                        If bCantBeatShowing Then
                            If iBetRequired > 2 Then
                                iBet = 0
                            End If
                        ElseIf m_iNumOtherWilds >= 3 Then
                            If iBetRequired > 2 Then
                                iBet = 0
                            End If
                        ElseIf iBetRequired = 0 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 2)
                        End If
                        ' This runs after the branches above, so a flush with two or more wilds
                        ' gets an extra unit even where a branch chose 0. When more than 2 units
                        ' are owed, that 1 is still below the call, and ChooseBet later calls it
                        ' with two or fewer opponents or low cash and otherwise folds.
                        If cph.iNumWilds >= 2 Then
                            iBet = iBet + 1
                        End If
                    ElseIf m_iMaxWildsPlayerShowing >= 2 Then
                        ' Below a flush, any opponent with two or more wilds folds the hand.
                        iBet = 0
                    ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                        If bCantBeatShowing Then
                            If iBetRequired > 1 Then
                                iBet = 0
                            End If
                        ElseIf iBetRequired = 0 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 11) >= 0 Then
                        'Three of a kind, J or better
                        If bCantBeatShowing AndAlso iBetRequired > 1 Then
                            ' These Ifs run in sequence rather than as a ladder. Each fold applies
                            ' only when something is owed, and the last test sets an opening bet
                            ' only when nothing is owed. With 1 or 2 units owed and no fold
                            ' condition met, the default call stands.
                            iBet = 0
                        End If
                        If m_iNumOtherWilds > 3 AndAlso iBetRequired > 1 Then
                            iBet = 0
                        End If
                        If iBetRequired > 2 Then
                            iBet = 0
                        End If
                        If iBetRequired = 0 AndAlso iNumOtherPlayers <= 2 Then
                            'Sandbag
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                        'Three of a kind, less than J, begin bet 1 max
                        If bCantBeatShowing AndAlso iBetRequired > 0 Then
                            ' Trips below J fold to any owed amount when a showing hand matches,
                            ' to 2 or more units against more than two opposing wilds, and to more
                            ' than 2 units in any case.
                            iBet = 0
                        End If
                        If m_iNumOtherWilds > 2 AndAlso iBetRequired > 1 Then
                            iBet = 0
                        End If
                        If iBetRequired > 2 Then
                            iBet = 0
                        End If
                        If iBetRequired = 0 AndAlso iNumOtherPlayers <= 2 Then
                            'Sandbag
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    Else
                        ' Hands weaker than trips fold on the sixth card.
                        iBet = 0

                    End If
                End If

            Case 7
                ' On the last card, the odds test folds below 0.45 and raises above 0.95. Between
                ' 0.9 and 0.95 it raises only when at most 1 unit is owed, so 0.93 with 2 units
                ' owed falls through to the ladder.
                Dim fInstinct As Boolean = False
                If m_OddsOfBeatingHighestShowing < 1.1 Then
                    If m_OddsOfBeatingHighestShowing < 0.45 Then
                        iBet = 0
                        fInstinct = True
                    ElseIf m_OddsOfBeatingHighestShowing > 0.95 Then
                        If iBetRequired <= 1 Then
                            ' The raise range shifts from RandomInt(2, 4) down to RandomInt(0, 3)
                            ' once more than 1 unit is owed.
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                        Else
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 3)
                        End If
                        fInstinct = True
                    ElseIf m_OddsOfBeatingHighestShowing > 0.9 AndAlso iBetRequired <= 1 Then
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        fInstinct = True
                    End If
                End If

                If fInstinct = False Then
                    ' Unlike the sixth street, a matching showing hand folds here before any rank
                    ' test.
                    If bCantBeatShowing Then
                        'Can't certainly beat showing
                        iBet = 0
                    ElseIf cph.CompareTo(cPoker.POKERHAND.FIVE, 0) >= 0 Then
                        'Five of a kind
                        iBet = iBetRequired + SolsaRia.cMath.RandomInt(3, 4)
                    ElseIf cph.CompareTo(cPoker.POKERHAND.FOUR, 11) >= 0 Then
                        ' Four of a kind of J or better raises by RandomInt(2, 4) when under 4
                        ' units are owed, and otherwise calls.
                        If iBetRequired < 4 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(2, 4)
                        End If
                    ElseIf cph.CompareTo(cPoker.POKERHAND.FOUR, 0) >= 0 Then
                        'Four of a kind, less than J
                        If iBetRequired < 3 Then
                            ' Lower four of a kind raises when under 3 units are owed, and
                            ' otherwise calls.
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 3)
                        End If
                    ElseIf m_iNumOtherWilds >= 5 OrElse m_iMaxWildsPlayerShowing >= 3 Then
                        'Other players' wilds are too strong
                        iBet = 0
                    ElseIf cph.CompareTo(cPoker.POKERHAND.FULLHOUSE, 0) >= 0 Then
                        ' A full house raises only in an unraised round, and then only with two or
                        ' fewer opponents or when opening; otherwise it calls.
                        If iNumOtherPlayers <= 2 OrElse iBetRequired = 0 Then
                            If m_iNumRaises = 0 Then
                                iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                            End If
                        End If
                    ElseIf m_iNumOtherWilds >= 4 OrElse (m_iCurPlayer <= 2 AndAlso m_iMaxWildsPlayerShowing >= 2) Then
                        ' Four or more wilds on other seats folds everything below a full house.
                        ' For seats 0 to 2, so does any opponent holding two or more wilds.
                        iBet = 0
                    ElseIf cph.CompareTo(cPoker.POKERHAND.FLUSH, 0) >= 0 Then
                        If iNumOtherPlayers >= 4 OrElse m_iNumRaises > 1 OrElse iBetRequired > 2 Then
                            ' A flush folds against four or more opponents, a second raise, or
                            ' more than 2 units owed. It opens only against two or fewer
                            ' opponents, and otherwise calls.
                            iBet = 0
                        ElseIf iNumOtherPlayers <= 2 AndAlso iBetRequired = 0 Then
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(1, 2)
                        End If

                    ElseIf cph.CompareTo(cPoker.POKERHAND.STRAIGHT, 0) >= 0 Then
                        ' A straight folds against three or more opponents, any raise, or more
                        ' than 1 unit owed, and otherwise calls without raising.
                        If iNumOtherPlayers >= 3 OrElse m_iNumRaises > 0 OrElse iBetRequired > 1 Then
                            iBet = 0
                        End If

                    ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 10) >= 0 Then
                        'Three of a kind, T or better
                        If iNumOtherPlayers > 1 OrElse iBetRequired > 1 Then
                            ' Trips of T or better play only heads-up with at most 1 unit owed,
                            ' and then call.
                            iBet = 0
                        End If
                    ElseIf iNumOtherPlayers > 1 Then
                        ' Weaker hands fold against more than one opponent.
                        iBet = 0
                    ElseIf cph.CompareTo(cPoker.POKERHAND.THREE, 0) >= 0 Then
                        If iBetRequired = 0 AndAlso m_iNumRaises = 0 Then
                            ' Heads-up, weaker trips open with RandomInt(0, 1) in an unraised
                            ' round and otherwise call.
                            iBet = iBetRequired + SolsaRia.cMath.RandomInt(0, 1)
                        End If
                    Else
                        ' Anything weaker than trips folds on the last card.
                        iBet = 0

                    End If
                End If

        End Select

    End Sub

#End Region

End Class
