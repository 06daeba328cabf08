' Runs a card poker table as a Windows Forms panel. It builds a column of controls for each seat,
' antes and deals each hand, and moves turns between the human seat and timer-driven AI seats.
' Control starts in StartNewGame and goes to SetPlayersTurn. A turn panel button, the popup raise
' menu, a hardware key or the AI timer then records a bet through AddBet and calls
' SetNextPlayersTurn, which either deals another card through DoNextCard or settles the hand in
' DoEndOfGame. Per-seat state lives in parallel arrays indexed by seat number, next to the global
' g_Players list, and the bet label text also records who has acted in the current round. The
' results control's Done event either quits or adjusts the ante and deals the next hand; seat 0 is
' the human seat throughout.
Imports SolsaRia
Imports System.ComponentModel

Public Class cTable
    Inherits Panel
    '****************************** TABLE *********************************
    Enum CHEATTYPE
        SHOWHANDS
    End Enum
    ''' <summary>
    ''' THINKING means the next timer tick chooses the AI seat's action; DECIDED means the next tick
    ''' only passes the turn on after the decision has been shown.
    ''' </summary>
    Private Enum AISTATE
        THINKING
        DECIDED
    End Enum
    Event WelnorelQuit()                                    'quit the game
    Event WelnoRelChangeRatingText(ByVal sRating As String) 'to tell main page to change text
    ''' <summary>
    ''' Raised by the shared VisibleChanged handler at the end of the class, with the opposite of
    ''' the visibility that the results control or turn panel reports.
    ''' </summary>
    Event WelnorelBusyChanged(ByVal bBusy As Boolean)

    ''' <summary>
    ''' Sets the size of the per-seat label and bet arrays; the constructor resizes m_Hands to the
    ''' configured seat count, but these arrays keep this length.
    ''' </summary>
    Public Const MAXNUMPLAYERS = 7
    ''' <summary>
    ''' A betting round that completes deals another card only while m_CardsDealt is below this
    ''' count; the constructor overwrites it from g_cPokerGame.NumCardsToDeal.
    ''' </summary>
    Private m_NumberOfCardsToDeal As Integer = 7

    Private m_Font6 As Font = New Font("Tahoma", 6, FontStyle.Regular)
    Private m_Font7 As Font = New Font("Tahoma", 7, FontStyle.Regular)
    Private m_Font8 As Font = New Font("Tahoma", 8, FontStyle.Regular)
    Private m_Hands(MAXNUMPLAYERS - 1) As cHand
    ''' <summary>
    ''' Seat whose turn it is, used as the index into every per-seat array; seats advance upward and
    ''' wrap from the last seat to 0.
    ''' </summary>
    Private m_CurPlayer As Integer = 0

    ''' <summary>
    ''' Seat that opens each betting round, chosen again by SetStartPlayer after every deal.
    ''' </summary>
    Private m_StartPlayer As Integer
    ''' <summary>
    ''' Only the slot at m_PotIndex is ever used, and StartNewGame sets m_PotIndex to 0, so the
    ''' whole pot lives in m_Pots(0).
    ''' </summary>
    Private m_Pots(MAXNUMPLAYERS) As Integer
    Private m_PotIndex As Integer
    ''' <summary>
    ''' Amount each seat has put in during the current betting round; -1 marks a seat that folded in
    ''' this round, and DoNextCard zeroes every entry.
    ''' </summary>
    Private m_Bets(MAXNUMPLAYERS - 1) As Integer
    ''' <summary>
    ''' Highest round total a seat must match; 0 means nobody has bet yet, so the human seat is
    ''' offered check instead of call and a fold press counts as a check.
    ''' </summary>
    Private m_CurBet As Integer
    Private m_CardsDealt As Integer
    ''' <summary>
    ''' Raises in the current round; once it reaches 3, every raise path is turned into a call.
    ''' </summary>
    Private m_NumRaises As Integer
    ''' <summary>
    ''' Seat that last changed m_CurBet, passed to the AI's bet choice.
    ''' </summary>
    Private m_WhoBetLast As Integer

    Private WithEvents m_cTurnPanel As cTurnPanel
    Private m_BetLabels(MAXNUMPLAYERS - 1) As Label
    Private WithEvents m_PromptLabel As Label
    Private WithEvents m_CM As ContextMenu
    Private m_PotLabel As Label
    Private m_CashLabels(MAXNUMPLAYERS - 1) As Label
    Private WithEvents m_ucResults As ucResults
    ''' <summary>
    ''' Drives AI turns in two ticks, choosing the action and then passing the turn, according to
    ''' m_AIState.
    ''' </summary>
    Private WithEvents m_TimerAI As Timer = New System.Windows.Forms.Timer
    Private m_cPokerAI As cPokerAI = New cPokerAI

    ''' <summary>
    ''' Horizontal gap in pixels between seat columns; it is also the height of each cash label and
    ''' how far a cash label extends past each side of its hand.
    ''' </summary>
    Private Const m_SepX As Integer = 12
    Private m_NumPlayers As Integer = 7
    Private m_AutoPlay As Boolean = False
    Private m_AIState As AISTATE

    ''' <summary>
    ''' Keeps a seat's cash label in step with that player's cash, with thousands separators; dark
    ''' red marks a seat with loans outstanding, and any exception during the update is ignored.
    ''' </summary>
    Private Sub HandleCashChanged(ByVal sender As cPlayer)
        Try
            m_CashLabels(sender.Index).Text = Format(sender.Cash, "#,##0")
            If sender.NumLoans > 0 Then
                m_CashLabels(sender.Index).ForeColor = Color.DarkRed
            Else
                m_CashLabels(sender.Index).ForeColor = Color.Black
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Lays out one column per seat: a 20x140 hand at top 16, the bet label directly under it, and
    ''' a wider cash label above it. For seat 3 the hand's left is 12 + (20 + 12) * 3 = 108, and its
    ''' cash label is at left 96, top 4, width 44.
    ''' </summary>
    Public Sub New()
        Dim i As Integer
        m_AutoPlay = False
        ' Seeds the Visual Basic random number generator from the system timer.
        Randomize()

        m_NumPlayers = g_UserOptions.NumPlayers
        ' m_Hands is resized to the configured seat count, so its Length matches m_NumPlayers in
        ' the deal loop.
        ReDim m_Hands(m_NumPlayers - 1)
        For i = 0 To m_NumPlayers - 1
            'CREATE THE CONTROLS
            m_Hands(i) = New cHand(i)
            Me.Controls.Add(m_Hands(i))
            With m_Hands(i)
                .Width = 20
                .Height = 140
                .BackColor = Color.DarkGreen
                .Left = m_SepX + (.Width + m_SepX) * i
                .Top = 16
                .Visible = True
            End With
            m_BetLabels(i) = New Label
            Me.Controls.Add(m_BetLabels(i))
            With m_BetLabels(i)
                .Font = m_Font7
                .Width = m_Hands(i).Width
                .Top = m_Hands(i).Height + m_Hands(i).Top
                .Left = m_Hands(i).Left
                .TextAlign = ContentAlignment.TopCenter
                .Visible = True
            End With
            m_CashLabels(i) = New Label
            Me.Controls.Add(m_CashLabels(i))
            With m_CashLabels(i)
                .Height = m_SepX
                .Font = m_Font6
                .Width = m_Hands(i).Width + m_SepX * 2
                .Top = m_Hands(i).Top - .Height
                .Left = m_Hands(i).Left - m_SepX
                .TextAlign = ContentAlignment.TopCenter
                .Text = g_Players(i).Cash.ToString
                .Visible = True
            End With
            ' Each player's CashChanged event keeps the label above that seat current for the rest
            ' of the table's life.
            AddHandler g_Players(i).CashChanged, AddressOf HandleCashChanged
        Next i
        m_cTurnPanel = New cTurnPanel
        Me.Controls.Add(m_cTurnPanel)
        ' The turn panel is as wide as a cash label, and SetPlayersTurn lines its left edge up
        ' with the current seat's cash label.
        m_cTurnPanel.Width = m_Hands(0).Width + m_SepX * 2
        m_cTurnPanel.Visible = False
        m_PromptLabel = New Label
        Me.Controls.Add(m_PromptLabel)
        With m_PromptLabel
            .Font = New Font("Tahoma", 8, FontStyle.Bold)
            .Height = 39
            .Dock = DockStyle.Bottom
            .TextAlign = ContentAlignment.TopCenter
            .Visible = True
        End With
        m_CM = New ContextMenu
        m_ucResults = New ucResults
        Me.Controls.Add(m_ucResults)
        ' The results control is hidden until a hand ends; IsBetweenHands and several key handlers
        ' use its visibility as the "hand settled" flag.
        m_ucResults.Dock = DockStyle.Bottom
        m_ucResults.Visible = False
        m_StartPlayer = 0
        ' The first ante comes from the number of players already out, and the card target comes
        ' from the game settings.
        g_cPokerGame.Ante = GetBaseAnte()
        m_NumberOfCardsToDeal = g_cPokerGame.NumCardsToDeal
    End Sub
    ''' <summary>
    ''' The base ante is one more than the number of players out; with 2 of 7 seats out it is 3.
    ''' NumberOfOutPlayers calls CheckIsOut on every seat to get that count.
    ''' </summary>
    Public Function GetBaseAnte() As Integer
        Return NumberOfOutPlayers() + 1
    End Function
    Public ReadOnly Property IsBetweenHands() As Boolean
        Get
            Return m_ucResults.Visible
        End Get
    End Property

    ''' <summary>
    ''' Each loop moves one seat at a time and wraps past the last seat, so each needs at least one
    ''' seat that is not out in order to stop. m_CurPlayer set here is replaced by m_StartPlayer
    ''' once the cards are dealt.
    ''' </summary>
    Public Sub StartNewGame()
        Dim bDone As Boolean, iCard As Integer
        Dim riffle As Integer, card As Integer
        Dim info As cCard

        ChangeRatingText()
        g_CumulativeStatsAddHandPlayed()
        bDone = False
        ' Moves the dealer button to the next seat whose player is not out.
        Do
            g_cPokerGame.Dealer += 1
            If g_cPokerGame.Dealer >= m_NumPlayers Then
                g_cPokerGame.Dealer = 0
            End If
            If Not g_Players(g_cPokerGame.Dealer).IsOut Then
                bDone = True
            End If
        Loop Until bDone
        m_CurPlayer = g_cPokerGame.Dealer
        bDone = False
        Do
            m_CurPlayer += 1
            If m_CurPlayer >= m_NumPlayers Then
                m_CurPlayer = 0
            End If
            If Not g_Players(m_CurPlayer).IsOut Then
                bDone = True
            End If
        Loop Until bDone
        ' iCard is a seat index here. Each active seat is reset, has its hand counted and pays the
        ' ante into the single pot.
        For iCard = 0 To m_NumPlayers - 1
            m_Pots(iCard) = 0
            m_PotIndex = 0
            If Not g_Players(iCard).IsOut Then
                ' The dealer mark follows g_cPokerGame.Dealer, and seat 0 is always flagged as the
                ' human hand.
                m_Hands(iCard).IsDealer = iCard = g_cPokerGame.Dealer
                m_Hands(iCard).IsHuman = iCard = 0
                m_Hands(iCard).Init()
                m_BetLabels(iCard).Text = ""
                g_Players(iCard).HandsDealt += 1
                g_Players(iCard).NewHand()
                g_Players(iCard).Cash -= g_cPokerGame.Ante
                m_Pots(m_PotIndex) += g_cPokerGame.Ante

                m_Bets(iCard) = 0
                m_Hands(iCard).Visible = True
            Else
                ' Seats that are out are marked folded and hidden, so fold counting, turn skipping
                ' and dealing all pass over them for the whole hand.
                m_Hands(iCard).Folded = True
                m_Hands(iCard).Visible = False
            End If
        Next iCard
        ' Runs after the fold flags are set, so out seats show "Out" and active seats start with
        ' empty labels.
        ClearAllBets()
        'shuffle
        ShuffleCards()
        'deal cards
        m_CardsDealt = g_cPokerGame.NumCardsToStartDeal
        ' Deals in passes, one card to each active seat per pass, and DoEvents lets each card
        ' paint as it lands.
        For riffle = 0 To m_CardsDealt - 1
            For card = 0 To m_Hands.Length - 1
                If Not g_Players(card).IsOut Then
                    info = GetNextCard()
                    m_Hands(card).DealCard(riffle, info, False)
                    Application.DoEvents()
                End If
            Next card
        Next riffle
        SetStartPlayer()
        m_CurPlayer = m_StartPlayer
        SetPlayersTurn(m_StartPlayer)
    End Sub
    ''' <summary>
    ''' Picks the seat that opens betting from FindBestHands' results. With several equal hands it
    ''' takes the one reached first going forward from the seat after the dealer, e.g. 7 seats,
    ''' dealer 5, tied seats 2 and 6: distances (2-6+7)=3 and 0, so seat 6 opens. iDist starts at
    ''' 1000, which is above any seat distance.
    ''' </summary>
    Public Sub SetStartPlayer()
        Dim results As cPoker.cBestHandResults, iDist As Integer, iPlayer As Integer, iTempPlayer As Integer
        Dim d As Integer, iIndex As Integer

        results = cPoker.FindBestHands(m_Hands, True, False)
        If results.NumWinners > 0 Then
            iTempPlayer = 0
            iDist = 1000
            iPlayer = g_cPokerGame.Dealer + 1
            If iPlayer >= m_NumPlayers Then iPlayer = 0

            For iIndex = 0 To results.NumWinners - 1
                d = results.BestHands(iIndex).iPlayer - iPlayer
                If d < 0 Then d += m_NumPlayers
                If d < iDist Then
                    iDist = d
                    iTempPlayer = results.BestHands(iIndex).iPlayer
                End If
            Next iIndex
            m_StartPlayer = iTempPlayer
        Else
            m_StartPlayer = results.BestHands(0).iPlayer
        End If
        'now that start player is set, reset the raises...
        m_NumRaises = 0
        m_CurBet = 0
    End Sub
    ''' <summary>
    ''' Rewrites every bet label: empty for active seats, "Out" or "Fold" for the rest.
    ''' SetNextPlayersTurn treats an empty label as "has not acted this round", so this must run at
    ''' the start of each round.
    ''' </summary>
    Private Sub ClearAllBets()
        Dim p As Integer
        For p = 0 To m_NumPlayers - 1
            If Not m_Hands(p).Folded Then
                m_BetLabels(p).Text = ""
            ElseIf g_Players(p).IsOut Then
                m_BetLabels(p).Text = "Out"
            Else
                m_BetLabels(p).Text = "Fold"
            End If
        Next p
    End Sub
    ''' <summary>
    ''' Starts a new betting round by zeroing every seat's round bet, including the -1 of folded
    ''' seats, and dealing one card to each unfolded seat in seat order.
    ''' </summary>
    Public Sub DoNextCard()
        Dim card As Integer, info As cCard
        ClearAllBets()
        Application.DoEvents()
        For card = 0 To m_NumPlayers - 1
            m_Bets(card) = 0 'clear bet from last card
            If Not m_Hands(card).Folded Then
                ' Skip mode is turned on for every dealt hand only when the human seat has folded
                ' and the FoldSkip option is set.
                m_Hands(card).SkipMode = IsAllAI() AndAlso g_UserOptions.FoldSkip
                m_BetLabels(card).Text = ""
                info = GetNextCard()
                m_Hands(card).DealCard(info)
            End If
            Application.DoEvents()
        Next card
        m_CardsDealt += 1
    End Sub

    ''' <summary>
    ''' Builds a two-line prompt: the message, then the ante, pot and current bet. Callers pass
    ''' vbCrLf to blank the message while still refreshing the figures.
    ''' </summary>
    Private Sub SetPrompt(ByVal sPrompt As String)
        m_PromptLabel.Text = sPrompt + vbCrLf + "Ante: " + g_cPokerGame.Ante.ToString + "    Pot: " + m_Pots(m_PotIndex).ToString + "    CurBet: " + m_CurBet.ToString
    End Sub
    ''' <summary>
    ''' Counts seats marked folded, which includes seats that are out because StartNewGame marks
    ''' those folded.
    ''' </summary>
    Private Function NumberOfFoldedPlayers() As Integer
        Dim iCount As Integer = 0
        Dim ip As Integer
        For ip = 0 To m_NumPlayers - 1
            If m_Hands(ip).Folded Then
                iCount += 1
            End If
        Next ip
        Return iCount
    End Function
    ''' <summary>
    ''' Counts seats whose CheckIsOut call returns True, for the base ante and the hardware deal
    ''' key.
    ''' </summary>
    Private Function NumberOfOutPlayers() As Integer
        Dim iCount As Integer = 0
        Dim ip As Integer
        For ip = 0 To m_NumPlayers - 1
            If g_Players(ip).CheckIsOut Then
                iCount += 1
            End If
        Next ip
        Return iCount
    End Function
    ''' <summary>
    ''' Passes the turn and decides when a betting round or the hand is over. The hand ends when at
    ''' most one seat is unfolded, or when the search for the next unfolded seat wraps back to the
    ''' current seat. Otherwise the round ends when the next seat has already acted and every seat
    ''' that acted and is still in shows the same bet label.
    ''' </summary>
    Private Sub SetNextPlayersTurn()
        Dim bEnough As Boolean
        Dim oldPlayer As Integer = m_CurPlayer
        Dim p As Integer

        If NumberOfFoldedPlayers() >= m_NumPlayers - 1 Then
            DoEndOfGame()
            Exit Sub
        End If
        'advance to next player
        m_CurPlayer += 1
        If m_CurPlayer >= m_NumPlayers Then
            m_CurPlayer = 0
        End If
        ' This loop stops because the check above guarantees at least two unfolded seats.
        Do While m_Hands(m_CurPlayer).Folded
            m_CurPlayer += 1
            If m_CurPlayer >= m_NumPlayers Then
                m_CurPlayer = 0
            End If
        Loop
        If oldPlayer = m_CurPlayer Then
            DoEndOfGame()
            Exit Sub
        End If
        'check for full round - meaning everyone has bet the same amount
        'and if so, pass to next card...

        bEnough = True
        ' An empty label means this seat has not acted since ClearAllBets, so the round cannot be
        ' complete yet.
        If m_BetLabels(m_CurPlayer).Text = "" Then
            bEnough = False
        End If
        For p = 0 To m_NumPlayers - 1
            ' The round is complete only when labels match, e.g. "4", "4", "4"; if one seat raised
            ' to "8", the others differ and betting continues. Folded seats read "Fold", so they
            ' are left out of the comparison by the Folded test.
            If Not (m_BetLabels(p).Text = "") AndAlso Not (m_BetLabels(m_CurPlayer).Text = m_BetLabels(p).Text) AndAlso Not m_Hands(p).Folded Then
                bEnough = False
                Exit For
            End If
        Next p
        If bEnough Then
            If NumberOfFoldedPlayers() >= m_NumPlayers - 1 Then
                DoEndOfGame()
                Exit Sub
            End If
            ' While more cards remain, the next card is dealt and SetStartPlayer resets the bet
            ' and raise count; after the last card, the hand goes to showdown.
            If m_CardsDealt < m_NumberOfCardsToDeal Then
                m_cTurnPanel.Visible = False
                Application.DoEvents()
                DoNextCard()
                'reset stuff
                SetStartPlayer()
                m_CurPlayer = m_StartPlayer
            Else
                DoEndOfGame()
                Exit Sub
            End If
        End If
        SetPlayersTurn(m_CurPlayer)
    End Sub
    ''' <summary>
    ''' Stops the AI timer first so that no pending tick acts on the abandoned hand. If results are
    ''' already showing, the pot has been settled and nothing else happens.
    ''' </summary>
    Public Sub AbortGame()
        Dim p As Integer
        'stop any timers for the AI and stuff...
        m_TimerAI.Enabled = False
        Application.DoEvents()
        If m_ucResults.Visible Then
            Exit Sub
        End If
        m_TimerAI.Enabled = False
        ' Otherwise the whole pot goes to the lowest-numbered unfolded seat.
        For p = 0 To m_NumPlayers - 1
            If Not m_Hands(p).Folded Then
                g_Players(p).Cash += m_Pots(m_PotIndex)
                g_cStats.SetMostMoney(g_Players(p).Cash, g_Players(p).Name)
                Exit For
            End If
        Next p
        g_cPokerGame.Ante = GetBaseAnte()
        m_AutoPlay = False
    End Sub
    ''' <summary>
    ''' Settles the hand. FindBestHands gives the winners list, whose first entry is treated as the
    ''' main winner for stats and for any leftover from splitting. A hand ends by folds when exactly
    ''' one seat is unfolded, and then the winning seat's cards are not revealed.
    ''' </summary>
    Private Sub DoEndOfGame()
        Dim iNumFolded As Integer
        Dim p As Integer
        Dim iWinningAmount As Integer, iDistAmount As Integer
        Dim iRake As Integer

        Dim sWinner As String
        Dim bIsTie As Boolean
        Dim bGotBestHand As Boolean, bGotMostMoney As Boolean, sText As String
        Dim bCleared As Boolean
        Dim bestHands As cPoker.cBestHandResults, arrCPH() As cPoker.cPokerHand

        ClearAllBets()
        Application.DoEvents()

        bestHands = cPoker.FindBestHands(m_Hands, False, False)
        arrCPH = bestHands.BestHands

        sText = ""
        iNumFolded = 0

        For p = 0 To m_NumPlayers - 1
            ' Skip mode is cleared on every hand, and folded hands that were in skip mode are
            ' repainted so they draw normally on the results screen.
            bCleared = m_Hands(p).SkipMode
            m_Hands(p).SkipMode = False
            If m_Hands(p).Folded Then
                g_Players(p).HandsFolded += 1
                iNumFolded += 1
                If bCleared Then m_Hands(p).Refresh()
            End If
        Next p
        Application.DoEvents()

        ' bIsTie is True when every seat but one has folded, meaning the hand was won without a
        ' showdown.
        bIsTie = iNumFolded = m_NumPlayers - 1

        bGotBestHand = False
        bGotMostMoney = False
        If Not bIsTie Then
            ' At a showdown every unfolded hand is revealed, and each winner's line of text goes
            ' into sText.
            For Each h As cHand In m_Hands
                If Not h.Folded Then h.ShowAllCards()
            Next h
            For Each cph As cPoker.cPokerHand In arrCPH
                sWinner = g_Players(cph.iPlayer).Name
                sText += sWinner + ": " + cph.sText + vbCrLf
            Next
            bGotBestHand = g_cStats.SetBestHand(arrCPH(0), g_Players(arrCPH(0).iPlayer).Name)
        Else
            ' The text for a win by folds names the winner by seat number plus one, then lists the
            ' other players still in the game as folded.
            sText += "Player " + CStr(arrCPH(0).iPlayer + 1) + ": Wins!" + vbCrLf
            For p = 1 To m_NumPlayers - 1
                If Not g_Players(arrCPH(p).iPlayer).IsOut Then
                    sWinner = g_Players(arrCPH(p).iPlayer).Name
                    sText += sWinner + ": Folded" + vbCrLf
                End If
            Next p
        End If

        ' iNumFolded is reused to total negative cash: a seat below zero is set back to 0 and the
        ' shortfall is taken from the pot, e.g. cash -15 lowers the pot by 15.
        iNumFolded = 0
        For p = 0 To m_NumPlayers - 1
            If g_Players(p).Cash < 0 Then
                iNumFolded += g_Players(p).Cash
                g_Players(p).Cash = 0
            End If
        Next p
        m_Pots(m_PotIndex) += iNumFolded

        'rake...
        Select Case g_UserOptions.TableType
            ' The Vegas table takes 10% of the pot, capped at four antes. Pot 300 with ante 3
            ' gives 30, capped to 12; pot 50 gives 5.
            Case cUserOptions.eTABLETYPE.VEGAS
                iRake = m_Pots(m_PotIndex) * 0.1
                If iRake > 4 * g_cPokerGame.Ante Then iRake = 4 * g_cPokerGame.Ante
                m_Pots(m_PotIndex) -= iRake
                g_cStats.TotalRake += iRake
        End Select

        g_cStats.SetBiggestPot(m_Pots(m_PotIndex), g_Players(arrCPH(0).iPlayer).Name)
        iWinningAmount = m_Pots(m_PotIndex)
        ' The / operator gives a Double, and storing it in an Integer rounds to the nearest value,
        ' ties to even. The leftover, which can be negative, goes to the first winner. Pot 100
        ' with 3 winners pays 33 each plus 1 more to the first; pot 5 with 3 winners pays 2 each,
        ' and the first then loses 1.
        iDistAmount = iWinningAmount / bestHands.NumWinners
        For p = 0 To bestHands.NumWinners - 1
            g_Players(arrCPH(p).iPlayer).Cash += iDistAmount
            iWinningAmount -= iDistAmount
            If g_cStats.SetMostMoney(g_Players(arrCPH(p).iPlayer).Cash, g_Players(arrCPH(p).iPlayer).Name) Then
                bGotMostMoney = True
            End If
            g_Players(arrCPH(p).iPlayer).HandsWon += 1
        Next p
        g_Players(arrCPH(0).iPlayer).Cash += iWinningAmount

        'check for game over..
        If g_UserOptions.TableType = cUserOptions.eTABLETYPE.VEGAS Then
            iNumFolded = 0
            For p = 0 To m_NumPlayers - 1
                g_Players(p).CheckIsOut()
                If g_Players(p).IsOut Then
                    iNumFolded += 1
                End If
            Next p
            If iNumFolded >= m_NumPlayers - 1 AndAlso Not g_Players(0).IsOut Then
                Dim iRank As Integer
                ' Takes a rank one greater than g_CheckAddToHOF's return value; ranks 1 to 10
                ' count as a Hall of Fame entry.
                iRank = 1 + g_CheckAddToHOF(g_Players(0))
                Dim msg As String = g_Players(0).Name + " is the winner!" + vbCrLf
                If iRank <= 10 Then
                    msg += "You have made the Hall of Fame, at rank #" + iRank.ToString + "!"
                Else
                    msg += "You did not make it to the Hall of Fame."
                End If
                MsgBox(msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "DalvaRia Winner!")

                g_ShowInfo(3)           'hall of fame
                g_cStats.TotalRake = 0
                g_ResetPlayersCash()
                g_ResetPlayersStats()
                g_cStats.Init()
                g_State = GAMESTATE.MAIN
                Exit Sub
            ElseIf g_Players(0).IsOut Then
                Dim msg As String = "You are out!" + vbCrLf
                msg += "Come back again anytime!"
                MsgBox(msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "DalvaRia Loser!")
                g_ShowInfo(0)           'info
                g_cStats.TotalRake = 0
                g_ResetPlayersCash()
                g_ResetPlayersStats()
                g_cStats.Init()
                g_State = GAMESTATE.MAIN
                Exit Sub
            End If
        End If
        ' In the normal case, the turn panel and prompt give way to the results control, which
        ' then holds the table until its Done event.
        ChangeRatingText()
        m_cTurnPanel.Visible = False
        m_PromptLabel.Visible = False
        m_PromptLabel.Text = ""
        m_ucResults.Init(arrCPH, bIsTie, m_Pots(m_PotIndex), bGotBestHand, bGotMostMoney, bestHands.NumWinners)
        m_ucResults.Visible = True
        m_ucResults.BringToFront()
    End Sub

    ''' <summary>
    ''' Rates the human's cash against the richest other seat, including seats that are out, and
    ''' shows the average cash over seats still in. Human 1500 against a best rival of 1000 gives
    ''' 1.5, which is "Rocks!". Before any hand has been dealt, only the cash is shown.
    ''' </summary>
    Private Sub ChangeRatingText()
        Dim sText As String, iHighestCash As Integer, i As Integer
        Dim iAvgCash As Integer, iSumCash As Integer, iNumCash As Integer, dRel As Double

        If g_Players(0).HandsDealt = 0 Then
            RaiseEvent WelnoRelChangeRatingText("No rating yet" + vbCrLf + "Avg=$" & g_Players(0).Cash)
        Else
            sText = ""
            iHighestCash = 0
            iSumCash = 0
            iNumCash = 0
            For i = 0 To m_NumPlayers - 1
                If (i > 0) AndAlso (iHighestCash < g_Players(i).Cash) Then
                    iHighestCash = g_Players(i).Cash
                End If
                If Not (g_Players(i).IsOut) Then
                    iNumCash += 1
                    iSumCash += g_Players(i).Cash
                End If
            Next i
            ' Integer average with rounding, counting only players who are not out, the human
            ' included.
            iAvgCash = iSumCash / iNumCash
            dRel = g_Players(0).Cash / iHighestCash      'relative to others
            If dRel >= 2 Then
                sText = "Kick-ass!"
            ElseIf dRel >= 1.8 Then
                sText = "Poker Demon!"
            ElseIf dRel >= 1.5 Then
                sText = "Rocks!"
            ElseIf dRel >= 1.2 Then
                sText = "Way ahead!"
            ElseIf dRel >= 1 Then
                sText = "In the lead!"
            ElseIf dRel >= 0.97 Then
                sText = "Almost there"
            ElseIf dRel >= 0.92 Then
                sText = "Keeping pace"
            ElseIf dRel >= 0.85 Then
                sText = "Falling behind"
            ElseIf dRel >= 0.7 Then
                sText = "Not so good"
            ElseIf dRel >= 0.6 Then
                sText = "Doing lousy"
            ElseIf dRel >= 0.4 Then
                sText = "Losing big-time"
            Else
                sText = "Loser!"
            End If
            sText = sText + vbCrLf + "#Hands=" & g_Players(0).HandsDealt & " Avg=$" + iAvgCash.ToString
            RaiseEvent WelnoRelChangeRatingText(sText)
        End If
    End Sub
    ''' <summary>
    ''' Runs when the results control closes. Exit resets the ante to base and raises WelnorelQuit.
    ''' Otherwise a hand flagged IsSpecial doubles the ante, any other hand resets it to base, and
    ''' the result is capped at 128; e.g. 80 doubles to 160 and is pegged at 128 with a message. The
    ''' next hand is then dealt.
    ''' </summary>
    Private Sub m_ucResults_Done(ByVal bExit As Boolean) Handles m_ucResults.Done
        Dim iBaseAnte As Integer
        m_ucResults.Visible = False
        m_PromptLabel.Visible = True
        iBaseAnte = GetBaseAnte()
        If bExit Then
            g_cPokerGame.Ante = iBaseAnte
            RaiseEvent WelnorelQuit()
        Else
            If m_ucResults.IsSpecial Then
                g_cPokerGame.Ante *= 2
            Else
                g_cPokerGame.Ante = iBaseAnte
            End If
            If g_cPokerGame.Ante > 128 Then
                MsgBox("Ante is pegged at the maximum of 128", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "DalvaRia")
                g_cPokerGame.Ante = 128
            End If
            g_cStats.SetMaxAnte(g_cPokerGame.Ante, g_Players(0).Name)
            StartNewGame()
        End If
    End Sub

    ''' <summary>
    ''' Hands the turn to a seat and places the turn panel below its column. The human seat, unless
    ''' AutoPlay is on, gets button captions that match the betting state. Every other case shows a
    ''' "Thinking" prompt and arms the AI timer.
    ''' </summary>
    Private Sub SetPlayersTurn(ByVal iPlayer As Integer)
        Dim cph As cPoker.cPokerHand, sHandText As String, sPname As String
        Dim iBet As Integer

        If NumberOfFoldedPlayers() >= m_NumPlayers - 1 Then
            DoEndOfGame()
            Exit Sub
        End If
        m_CurPlayer = iPlayer
        sPname = g_Players(m_CurPlayer).Name
        cph = cPoker.AnalyzeHand(m_Hands(m_CurPlayer), False, False)
        With m_cTurnPanel
            .Label1.Text = m_BetLabels(m_CurPlayer).Text
            .Left = m_CashLabels(m_CurPlayer).Left
            .Top = m_Hands(m_CurPlayer).Top + m_Hands(m_CurPlayer).Height
            .BringToFront()
            If m_Hands(m_CurPlayer).IsHuman AndAlso Not m_AutoPlay Then
                sHandText = GetPromptHandText(cph)
                iBet = m_CurBet
                If iBet = 0 Then
                    SetPrompt(sPname + ": Check or bet?" + vbCrLf + sHandText)
                    .btnA.Text = "CHECK"
                    .btnB.Text = "BET"
                    .btnC.Text = "FOLD"
                    ' With no bet the fold button takes the bet button's color, since pressing it
                    ' only checks; once a bet exists it turns dark red.
                    .btnC.BackColor = .btnB.BackColor
                Else
                    ' After three raises both left buttons read CALL, and the button handler turns
                    ' a raise press into a call to match.
                    If m_NumRaises >= 3 Then
                        SetPrompt(sPname + ": Call or fold?" + vbCrLf + sHandText)
                    Else
                        SetPrompt(sPname + ": Call, raise or fold?" + vbCrLf + sHandText)
                    End If
                    .btnA.Text = "CALL"
                    If m_NumRaises < 3 Then
                        .btnB.Text = "RAISE"
                    Else
                        .btnB.Text = "CALL"
                    End If
                    .btnC.Text = "FOLD"
                    .btnC.BackColor = Color.FromArgb(128, 0, 0)
                End If
                .IsHuman = True
                .Visible = True
            Else
                'computer player / or autoplay
                .IsHuman = False
                .Visible = True
                If Me.m_Cheat_ShowHandValues Then
                    SetPrompt(sPname + ": Thinking ..." + vbCrLf + "(" + cph.sText + ")")
                Else
                    SetPrompt(sPname + ": Thinking ..." + vbCrLf)
                End If
                Application.DoEvents()
                m_AIState = AISTATE.THINKING
                ' The turn delay is 1 ms when skipping folded play and 100 ms in fast mode.
                ' Otherwise it is 650 ms per speed step, e.g. 1300 ms at speed 2, and 1 ms at speed 0,
                ' since a timer needs at least 1 ms.
                If IsAllAI() AndAlso g_UserOptions.FoldSkip Then
                    m_TimerAI.Interval = 1
                ElseIf IsAllAI() AndAlso g_UserOptions.FoldSpeed Then
                    m_TimerAI.Interval = 100
                Else
                    m_TimerAI.Interval = Math.Max(1, 650 * g_UserOptions.Speed)
                End If
                m_TimerAI.Enabled = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Wraps the hand description in parentheses; with hints on, it adds the AI's own choice for
    ''' this seat in imperative form, e.g. "{Raise 4}".
    ''' </summary>
    Private Function GetPromptHandText(ByVal cph As cPoker.cPokerHand) As String
        Dim sHandText = "(" + cph.sText + ")"
        If g_UserOptions.ShowHints Then
            Dim sCur As String = ""
            GetCurPlayerBet(sCur, True)
            sHandText += "  {" + sCur + "}"
        End If
        Return sHandText
    End Function

    '*********************** DECK *******************************************
    Private m_Deck(52) As Integer
    ''' <summary>
    ''' Next deck position to deal from; ShuffleCards sets it to 0 and each GetNextCard advances it
    ''' by one.
    ''' </summary>
    Private m_DeckIndex As Integer
    ''' <summary>
    ''' Fills slots 0 through 50 with distinct card indices by redrawing any random value in 0..51
    ''' that already appears in an earlier slot, so later slots take more redraws.
    ''' </summary>
    Private Sub ShuffleCards()
        Dim bDup As Boolean, i As Integer, j As Integer
        For i = 0 To 50
            bDup = False
            Do
                m_Deck(i) = cPoker.GetRandomInteger(0, 51)
                bDup = False
                For j = 0 To i - 1
                    If m_Deck(j) = m_Deck(i) Then
                        bDup = True
                    End If
                Next j
            Loop Until Not bDup
        Next i
        m_DeckIndex = 0
    End Sub
    ''' <summary>
    ''' Turns the card index at the current deck position into a card through
    ''' cCard.GetInfoFromIndex, then moves to the next position.
    ''' </summary>
    Private Function GetNextCard() As cCard
        Dim iCardIndex As Integer, card As cCard
        iCardIndex = m_Deck(m_DeckIndex)
        m_DeckIndex += 1
        card = cCard.GetInfoFromIndex(iCardIndex)
        Return card
    End Function

    '****************** CONTROL ***********************************
    Private Sub AddBet(ByVal iBet As Integer)
        ' AddBet moves iBet from the current seat's cash into its round bet and the pot. Paying
        ' more than the amount owed counts as a raise only when a bet already exists, so an
        ' opening bet is not a raise. Example: current bet 6, seat has 2 in, iBet 10 gives iDiff
        ' 4, which counts as a raise; the seat total becomes 12 and sets m_CurBet and
        ' m_WhoBetLast.
        Dim iDiff As Integer
        iDiff = m_CurBet - m_Bets(m_CurPlayer)
        If m_CurBet > 0 AndAlso iBet > iDiff Then
            m_NumRaises += 1
            g_Players(m_CurPlayer).NumRaisesThisHand += 1
        End If
        m_Bets(m_CurPlayer) += iBet
        m_Pots(m_PotIndex) += iBet
        g_Players(m_CurPlayer).Cash -= iBet
        ' The label shows the seat's round total, which is what SetNextPlayersTurn compares to
        ' decide when the round is complete.
        m_BetLabels(m_CurPlayer).Text = m_Bets(m_CurPlayer).ToString
        If m_CurBet <> m_Bets(m_CurPlayer) Then
            m_WhoBetLast = m_CurPlayer
            m_CurBet = m_Bets(m_CurPlayer)
        End If
    End Sub
    ''' <summary>
    ''' Turn panel buttons: 0 checks or calls, 1 opens the raise menu, 2 folds. A raise press after
    ''' three raises becomes a call, and a fold press with no bet becomes a check.
    ''' </summary>
    Private Sub m_cTurnPanel_ButtonClick(ByVal iBtn As Integer) Handles m_cTurnPanel.ButtonClick
        Dim iDiff As Integer, mi As MenuItem
        iDiff = m_CurBet - m_Bets(m_CurPlayer)
        If m_NumRaises >= 3 AndAlso iBtn = 1 Then
            iBtn = 0
        End If
        If m_CurBet = 0 AndAlso iBtn = 2 Then
            iBtn = 0
        End If
        Select Case iBtn
            Case 0
                'check or call
                AddBet(iDiff)
                m_cTurnPanel.Visible = False
                SetPrompt(vbCrLf)
                Application.DoEvents()
                SetNextPlayersTurn()

            Case 1
                'raise...
                If m_CurBet > 0 Then
                    iDiff = g_cPokerGame.Ante
                ElseIf iDiff = 0 Then
                    iDiff = g_cPokerGame.Ante
                End If
                ' Each raise press replaces the previous popup menu and disposes the old one.
                If Not m_CM Is Nothing Then m_CM.Dispose()
                m_CM = New ContextMenu
                mi = New MenuItem
                AddHandler mi.Click, AddressOf MenuItemClick
                mi.Text = iDiff
                m_CM.MenuItems.Add(mi)
                mi = New MenuItem
                AddHandler mi.Click, AddressOf MenuItemClick
                mi.Text = iDiff + g_cPokerGame.Ante
                m_CM.MenuItems.Add(mi)
                mi = New MenuItem
                AddHandler mi.Click, AddressOf MenuItemClick
                mi.Text = iDiff + g_cPokerGame.Ante * 2
                m_CM.MenuItems.Add(mi)
                mi = New MenuItem
                AddHandler mi.Click, AddressOf MenuItemClick
                mi.Text = iDiff + g_cPokerGame.Ante * 3
                m_CM.MenuItems.Add(mi)
                m_CM.Show(m_cTurnPanel.btnB, New Point(0, 0))

            Case 2
                'fold
                m_Hands(m_CurPlayer).Folded = True
                m_BetLabels(m_CurPlayer).Text = "Fold"
                ' -1 marks the fold in the round bets until DoNextCard zeroes it.
                m_Bets(m_CurPlayer) = -1
                m_cTurnPanel.Visible = False
                SetPrompt(vbCrLf)
                Application.DoEvents()
                SetNextPlayersTurn()
        End Select
    End Sub
    ''' <summary>
    ''' Val reads the amount back from the menu text, and the amount owed is added only when a bet
    ''' exists. With ante 2, current bet 6 and the seat at 2, choosing "4" bets 8, for a round total
    ''' of 10.
    ''' </summary>
    Private Sub MenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mi As MenuItem, iVal As Integer

        mi = CType(sender, MenuItem)
        iVal = Val(mi.Text)
        If m_CurBet > 0 Then
            iVal += (m_CurBet - m_Bets(m_CurPlayer))
        End If
        m_cTurnPanel.Visible = False
        AddBet(iVal)
        m_cTurnPanel.Visible = False
        SetPrompt(vbCrLf)
        Application.DoEvents()
        SetNextPlayersTurn()
    End Sub
    ''' <summary>
    ''' While results are showing, only the menu key acts, dealing through ClickDeal with False when
    ''' five or more seats are out. Otherwise keys act only on a human turn: 5, 4 and 1 raise by 4,
    ''' 1 and 2 antes above the amount owed, 3 calls, and 2 folds. With three raises made, keys 4
    ''' and 5 become a call, and with no bet a fold becomes a check.
    ''' </summary>
    Public Sub HardwareButton(ByVal iBtn As Integer)
        Dim iDiff As Integer
        If iBtn = HWKEY.NONE Then Exit Sub
        If m_ucResults.Visible Then
            Select Case iBtn
                Case HWKEY.MENU
                    If NumberOfOutPlayers() >= 5 Then
                        m_ucResults.ClickDeal(False)
                    Else
                        m_ucResults.ClickDeal(True)
                    End If
            End Select
            Exit Sub
        End If
        'make sure that it is the turn panel...
        If Not m_cTurnPanel.IsHuman Then
            Exit Sub
        End If
        iDiff = m_CurBet - m_Bets(m_CurPlayer)
        If m_NumRaises >= 3 AndAlso iBtn >= 4 Then
            iBtn = 3
        End If
        If m_CurBet = 0 AndAlso iBtn = 2 Then
            iBtn = 3
        End If
        Select Case iBtn
            Case 5       'rt soft
                'raise 4x  anty..
                AddBet(iDiff + 4 * g_cPokerGame.Ante)
            Case 4       'lt soft
                'raise 1x anty..
                AddBet(iDiff + g_cPokerGame.Ante)
            Case 3       'bc
                'call
                AddBet(iDiff)
            Case 2
                'fold..
                m_Hands(m_CurPlayer).Folded = True
                m_BetLabels(m_CurPlayer).Text = "Fold"
                m_Bets(m_CurPlayer) = -1
            Case 1       'left
                'raise 2x
                AddBet(iDiff + 2 * g_cPokerGame.Ante)
        End Select
        SetNextPlayersTurn()
    End Sub
    ''' <summary>
    ''' Keys are forwarded only while the results control is showing; during play this does nothing.
    ''' </summary>
    Public Sub KeyDownExternal(ByVal e As KeyEventArgs)
        If m_ucResults.Visible Then
            m_ucResults.KeyDownExternal(e)
            Exit Sub
        End If

    End Sub

    '**********************************AI ***********************************

    Private Function GetCurPlayerBet(ByRef sResult As String, ByVal bHint As Boolean) As Integer
        ' GetCurPlayerBet asks the AI for this seat's amount, cuts a raise down to a call once
        ' three raises are made, and builds text such as "Checks", "Folds", "Calls 4", "Bets 2" or
        ' "Raises 6", where the raise figure is the amount above the call. An amount between zero
        ' and the call matches no branch and leaves sResult as passed in.
        Dim iDiff As Integer, iBet As Integer

        iBet = m_cPokerAI.ChooseBet(m_CurPlayer, m_Hands, m_Bets, g_cPokerGame.Ante, m_NumRaises, m_WhoBetLast)
        iDiff = m_CurBet - m_Bets(m_CurPlayer)
        If iBet > 0 AndAlso iDiff > 0 AndAlso iBet > iDiff Then
            'reached max num bets...
            If m_NumRaises >= 3 Then
                iBet = iDiff
            End If
        End If
        If iBet = 0 AndAlso iDiff = 0 Then
            If bHint Then
                sResult = "Check"
            Else
                sResult = "Checks"
            End If
        ElseIf iBet = 0 Then
            If bHint Then
                sResult = "Fold"
            Else
                sResult = "Folds"
            End If
        ElseIf iBet = iDiff Then
            sResult = "Calls " + iBet.ToString
        ElseIf iBet > iDiff AndAlso iDiff = 0 Then
            sResult = "Bets " + iBet.ToString
        ElseIf iBet > iDiff Then
            sResult = "Raises " & (iBet - iDiff)
        End If
        If bHint Then
            ' Hint mode turns the third-person text into an imperative, e.g. "Raises 6" into
            ' "Raise 6".
            sResult = sResult.Replace("s ", " ")
        End If
        Return iBet
    End Function
    ''' <summary>
    ''' The timer is turned off first, so each tick runs once per arming. On the THINKING tick the
    ''' AI's amount is capped at the call plus four antes and then applied. Owing money and betting
    ''' nothing is a fold. The turn then passes at once when skip or fast options apply or the speed
    ''' is 0; otherwise the decision stays on screen for 1200 ms per speed step before the DECIDED
    ''' tick passes it.
    ''' </summary>
    Private Sub m_TimerAI_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_TimerAI.Tick
        Dim sName As String, sResult As String, iBet As Integer, iDiff As Integer, cph As cPoker.cPokerHand
        m_TimerAI.Enabled = False
        sName = g_Players(m_CurPlayer).Name
        Select Case m_AIState
            Case AISTATE.THINKING
                sResult = ""
                iDiff = m_CurBet - m_Bets(m_CurPlayer)
                iBet = GetCurPlayerBet(sResult, False)
                If iBet > iDiff + g_cPokerGame.Ante * 4 Then
                    iBet = iDiff + g_cPokerGame.Ante * 4
                End If
                If iBet > 0 Then
                    AddBet(iBet)
                End If
                ' Writing the label even for a zero check gives "0", which marks the seat as
                ' having acted for SetNextPlayersTurn's round check.
                m_BetLabels(m_CurPlayer).Text = m_Bets(m_CurPlayer).ToString
                If iBet = 0 AndAlso iDiff > 0 Then
                    m_Hands(m_CurPlayer).Folded = True
                    m_BetLabels(m_CurPlayer).Text = "Fold"
                    m_Bets(m_CurPlayer) = -1
                End If
                If IsAllAI() AndAlso g_UserOptions.FoldSkip Then
                    SetNextPlayersTurn()
                    Exit Sub
                End If
                If Me.m_Cheat_ShowHandValues Then
                    cph = cPoker.AnalyzeHand(m_Hands(m_CurPlayer), False, False)
                    SetPrompt(sName + ": " + sResult + vbCrLf + "(" + cph.sText + ")")
                Else
                    SetPrompt(sName + ": " + sResult + vbCrLf)
                End If
                m_cTurnPanel.Label1.Text = m_BetLabels(m_CurPlayer).Text
                m_AIState = AISTATE.DECIDED
                If IsAllAI() AndAlso g_UserOptions.FoldSpeed Then
                    SetNextPlayersTurn()
                    Exit Sub
                End If
                If g_UserOptions.Speed = 0 Then
                    SetNextPlayersTurn()
                Else
                    m_TimerAI.Interval = 1200 * g_UserOptions.Speed
                    m_TimerAI.Enabled = True
                End If
            Case AISTATE.DECIDED
                SetNextPlayersTurn()
        End Select
    End Sub

    '************************* EXTERNALS *****************
    Public ReadOnly Property IsAllAI() As Boolean
        Get
            ' True once the human seat 0 is folded, including when that player is out, so play
            ' from there on is between AI seats only.
            Return m_Hands(0).Folded
        End Get
    End Property
    ''' <summary>
    ''' When True, SetPlayersTurn sends seat 0's turns to the AI timer as well; AbortGame turns it
    ''' back off.
    ''' </summary>
    Public Property AutoPlay() As Boolean
        Get
            Return m_AutoPlay
        End Get
        Set(ByVal Value As Boolean)
            m_AutoPlay = Value
        End Set
    End Property
    Private m_Cheat_ShowHandValues As Boolean = False
    ''' <summary>
    ''' When set, AI turns also show the seat's hand description in the prompt.
    ''' </summary>
    Public Property Cheat_ShowHandValues() As Boolean
        Get
            Return m_Cheat_ShowHandValues
        End Get
        Set(ByVal Value As Boolean)
            m_Cheat_ShowHandValues = Value
        End Set
    End Property

    Public Sub RefreshAllCards()
        Dim i As Integer
        For i = 0 To m_NumPlayers - 1
            m_Hands(i).Refresh()
        Next i
    End Sub

    ''' <summary>
    ''' SHOWHANDS lists each hand that FindBestHands returns, with its player's name, in a message
    ''' box.
    ''' </summary>
    Public Sub Cheat(ByVal ct As CHEATTYPE)
        Dim bestsummary As cPoker.cBestHandResults, sText As String, sPlayer As String, cph As cPoker.cPokerHand
        Select Case ct
            Case CHEATTYPE.SHOWHANDS
                bestsummary = cPoker.FindBestHands(m_Hands, False, True)
                sText = ""
                For Each cph In bestsummary.BestHands
                    sPlayer = g_Players(cph.iPlayer).Name
                    sText += sPlayer + ": " + cph.sText + vbCrLf
                Next
                MsgBox(sText, MsgBoxStyle.Information, "Cheat")
        End Select
    End Sub

    ''' <summary>
    ''' One handler serves both the results control and the turn panel, so showing either one
    ''' reports not busy and hiding either reports busy.
    ''' </summary>
    Private Sub m_ucResults_VisibleChanged(ByVal bVisible As Boolean) Handles m_ucResults.VisibleChanged, m_cTurnPanel.VisibleChanged
        RaiseEvent WelnorelBusyChanged(Not bVisible)
    End Sub
End Class
