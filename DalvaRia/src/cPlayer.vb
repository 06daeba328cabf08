' Holds one poker player's money, statistics and per-hand state, and saves and restores them as a
' pipe-separated string. Cash is the central setter. Every assignment through it updates the best
' and worst marks, applies the friendly-table loan rules from the global user options, and then
' raises CashChanged. ResetCash, ResetBest and ResetStats restore start-of-game values, while
' ToString and FromString must keep the same field order to round-trip.
Imports DalvaRia.cUserOptions

Public Class cPlayer
	Public Event CashChanged(ByVal sender As cPlayer)
	''' <summary>
	''' Stored as Single but exposed through the Integer Cash property, so values passing through
	''' that property become whole numbers.
	''' </summary>
	Private m_Cash As Single = 1000
	Private m_StartMoney As Single = 1000
	Private m_Index As Integer = 0
	Public HandsDealt As Integer = 0
	Public HandsWon As Integer = 0
	Public HandsFolded As Integer = 0
	Public BluffPercent As Integer = 1
	Public m_Name As String = ""
	Public BiasOptimism As Double = 1.0
	Public BestHand As String = ""
	Public BestCash As Integer = 1000
    ''' <summary>
    ''' 999999 marks the worst cash as not yet recorded; the WorstCash getter replaces it with the
    ''' current cash on first read.
    ''' </summary>
    Private m_WorstCash As Integer = 999999
    Public NumLoans As Integer = 0
	Private m_IsOut As Boolean = False
	''' <summary>
	''' Cash is assigned through its property, so copying runs the best/worst and loan rules and
	''' raises CashChanged before NumLoans and IsOut are copied.
	''' </summary>
	Sub CopyFrom(ByVal pSrc As cPlayer)
		Cash = pSrc.Cash
		StartMoney = pSrc.StartMoney
		Index = pSrc.Index
		HandsDealt = pSrc.HandsDealt
		HandsWon = pSrc.HandsWon
		HandsFolded = pSrc.HandsFolded

		m_Name = pSrc.m_Name
		BiasOptimism = pSrc.BiasOptimism
		BestHand = pSrc.BestHand
		BestCash = pSrc.BestCash
		WorstCash = pSrc.WorstCash
		NumLoans = pSrc.NumLoans
		IsOut = pSrc.IsOut

	End Sub
	Private m_NumRaisesThisHand As Integer = 0
	Public Property NumRaisesThisHand() As Integer
		Get
			Return m_NumRaisesThisHand
		End Get
		Set(ByVal Value As Integer)
			m_NumRaisesThisHand = Value
		End Set
	End Property
	''' <summary>
	''' Called for each new hand so raise counting restarts at zero.
	''' </summary>
	Sub NewHand()
		m_NumRaisesThisHand = 0
	End Sub
	Private m_GuessedHand As cPoker.cPokerHand
	Public Property GuessedHand() As cPoker.cPokerHand
		Get
			Return m_GuessedHand
		End Get
		Set(ByVal Value As cPoker.cPokerHand)
			m_GuessedHand = Value
		End Set
	End Property
	Sub ResetStats()
		HandsDealt = 0
		HandsWon = 0
		HandsFolded = 0
		BluffPercent = 1
	End Sub
	Public Property StartMoney() As Integer
		Get
			Return m_StartMoney
		End Get
		Set(ByVal Value As Integer)
			' Zero is treated as unset and replaced by the 1000 default, which also covers a
			' missing or non-numeric value coming from FromString.
			m_StartMoney = Value
			If m_StartMoney = 0 Then
				m_StartMoney = 1000
			End If

		End Set
	End Property
	Public Property StartMoneyIndex() As Integer
		Get
			' Maps the three offered amounts 500, 1000 and 2000 to 0, 1 and 2; any other amount
			' falls through and returns the Integer default 0, and the setter ignores indices
			' outside 0 to 2.
			Select Case m_StartMoney
				Case 500
					Return 0
				Case 1000
					Return 1
				Case 2000
					Return 2
			End Select
		End Get
		Set(ByVal Value As Integer)
			Select Case Value
				Case 0
					m_StartMoney = 500
				Case 1
					m_StartMoney = 1000
				Case 2
					m_StartMoney = 2000
			End Select
		End Set
	End Property
	Sub ResetBest()
		BestCash = m_StartMoney
		BestHand = ""
		m_WorstCash = m_StartMoney
	End Sub
	Sub ResetCash()
		' Writes the field directly, so neither CashChanged nor the best/worst updates happen
		' here.
		m_Cash = m_StartMoney
		NumLoans = 0
		m_IsOut = False
	End Sub
	Public Property Name() As String
		Get
			If m_Name = "" Then
				' & binds looser than +, so index 0 gives "Player 1".
				Return "Player " & m_Index + 1
			Else
				Return m_Name
			End If
		End Get
		Set(ByVal Value As String)
			m_Name = Value
		End Set
	End Property

	Overrides Function ToString() As String
		Dim r As String = ""

		r = m_Cash.ToString & "|" & _
			HandsDealt.ToString & "|" & _
			HandsWon.ToString & "|" & _
			HandsFolded.ToString

		' CInt(True) is -1 in Visual Basic, so the out flag is written as -1 or 0; FromString
		' treats any nonzero value as true.
		r = r & "|" & BluffPercent & "|" & m_Name & "|" & BestCash & "|" & BestHand & "|" & WorstCash & "|" & NumLoans & "|" & (CInt(m_IsOut)).ToString & "|" & StartMoney.ToString

		Return r
	End Function

	Sub FromString(ByVal sText As String)
		If sText = "" Then Exit Sub
		Dim sValue() As String = sText.Split("|")
		' A string with fewer fields stops at the first missing index and the exception is
		' swallowed, so earlier fields are loaded and later ones keep their current values; Val
		' turns non-numeric text into 0.
		Try
			m_Cash = Val(sValue(0))
			HandsDealt = Val(sValue(1))
			HandsWon = Val(sValue(2))
			HandsFolded = Val(sValue(3))
			BluffPercent = Val(sValue(4))
			m_Name = sValue(5)
			BestCash = Val(sValue(6))
			BestHand = sValue(7)
			WorstCash = Val(sValue(8))
			NumLoans = Val(sValue(9))
			m_IsOut = (Val(sValue(10)) <> 0)
			StartMoney = Val(sValue(11))
		Catch ex As Exception
		End Try
	End Sub

	Sub New(ByVal iIndex As Integer)
		m_Index = iIndex
		' Spreads optimism by seat: index 0 gives 0.7, index 3 gives 1.0, index 5 gives 1.2.
		BiasOptimism = 1 + ((iIndex - 3) / 10)
	End Sub
	Public Property Cash() As Integer
		Get
			Return m_Cash
		End Get
		Set(ByVal Value As Integer)
			m_Cash = Value
			If m_Cash > BestCash Then
				BestCash = m_Cash
			End If
            ' Worst cash is tracked net of loans, using the global start money times outstanding
            ' loans, and is measured before this call takes or repays a loan.
            If m_Cash - (g_UserOptions.StartMoney * NumLoans) < WorstCash Then
                WorstCash = m_Cash - (g_UserOptions.StartMoney * NumLoans)
            End If
			Select Case g_UserOptions.TableType
				Case cUserOptions.eTABLETYPE.FRIENDLY
                    ' On a friendly table a player below 50 gets a loan of his start money, e.g.
                    ' start 1000 and cash set to 30 gives one loan and 1030; with a loan
                    ' outstanding, reaching 110 percent of start money repays one, e.g. 1100
                    ' becomes 100 with no loans.
                    If m_Cash < 50 Then
                        NumLoans = NumLoans + 1
                        m_Cash = m_Cash + m_StartMoney
                    ElseIf NumLoans > 0 AndAlso m_Cash >= m_StartMoney * 1.1 Then
                        NumLoans = NumLoans - 1
                        m_Cash = m_Cash - m_StartMoney
                    End If
                Case cUserOptions.eTABLETYPE.VEGAS
                    ' if he lost his money then that's bad.
            End Select
			' Raised after every adjustment, so handlers see the final cash and loan count.
			RaiseEvent CashChanged(Me)
		End Set
	End Property
	Public Property IsOut() As Boolean
		Get
			Return m_IsOut
		End Get
		Set(ByVal Value As Boolean)
			m_IsOut = Value
		End Set
	End Property
	Function CheckIsOut() As Boolean
		' Recomputes the flag from the global minimum on every call, so it can turn false again
		' once cash rises back to or above that minimum.
		m_IsOut = (m_Cash < g_MinCashOrOut)
		Return IsOut
	End Function
	Property WorstCash() As Integer
		Get
			If m_WorstCash = 999999 Then
                m_WorstCash = m_Cash
			End If
			Return m_WorstCash
		End Get
		Set(ByVal Value As Integer)
			m_WorstCash = Value
		End Set
	End Property
	Property Index() As Integer
		Get
			Return m_Index
		End Get
		Set(ByVal Value As Integer)
			m_Index = Value
		End Set
	End Property
	Private m_DebugFixed As Boolean = False
End Class
