''' <summary>
''' Holds the settings of the current poker game: the stud variant, the ante, the dealer seat and
''' the list of wild ranks. The read-only properties and ShouldCardBeDown derive their answers from
''' the variant, giving the cards per hand, the cards dealt at the start and which positions are
''' face down. The wild list stays Nothing until the first SetWilds or AddWild call, and ClearWilds
''' sets it back to Nothing, so NumWildCards then reports 0 and IsWild reports False.
''' </summary>
Public Class cPokerGame
  ' Kind of game being played
  Public Enum GAMETYPEENUM As Integer
    STUD7CARD = 0
    STUD5CARD = 1
  End Enum
  Private m_GameType As GAMETYPEENUM = GAMETYPEENUM.STUD7CARD
  ''' <summary>
  ''' Untyped property (Object). The setter converts with CType, so a plain integer 0 or 1 is also
  ''' accepted.
  ''' </summary>
  Public Property GameType()
    Get
      Return m_GameType
    End Get
    Set(ByVal Value)
      m_GameType = CType(Value, GAMETYPEENUM)
    End Set
  End Property

  ' Read only properties
  Public ReadOnly Property NumCardsToDeal() As Integer
    Get
      Select Case m_GameType
        Case GAMETYPEENUM.STUD5CARD
          Return 5
        Case GAMETYPEENUM.STUD7CARD
          Return 7
      End Select
    End Get
  End Property

  ' Wildcards state
  Private m_Wilds As System.Collections.ArrayList = Nothing
  Public ReadOnly Property NumWildCards() As Integer
    Get
      If m_Wilds Is Nothing Then
        Return 0
      Else
        Return m_Wilds.Count
      End If
    End Get
  End Property

  ''' <summary>
  ''' In seven-card stud, positions 0, 1 and 6 are face down, so index 3 returns False. In five-card
  ''' stud, only index 0 is down.
  ''' </summary>
  Public Function ShouldCardBeDown(ByVal iCardIndex) As Boolean
    Select Case m_GameType
      Case GAMETYPEENUM.STUD7CARD
        Select Case iCardIndex
          Case 0, 1
            Return True
          Case 6
            Return True
          Case Else
            Return False
        End Select
      Case GAMETYPEENUM.STUD5CARD
        Return (iCardIndex = 0)
    End Select
    ' A variant that no case matches falls through to Nothing, which becomes False as a Boolean.
    Return Nothing
  End Function

  Public ReadOnly Property NumCardsToStartDeal() As Integer
    Get
      Select Case m_GameType
        Case GAMETYPEENUM.STUD7CARD
          Return 3
        Case GAMETYPEENUM.STUD5CARD
          Return 2
      End Select
      ' Nothing becomes 0 as an Integer.
      Return Nothing
    End Get
  End Property

  Private m_Ante As Integer = 1
  Public Property Ante() As Integer
    Get
      Return m_Ante
    End Get
    Set(ByVal Value As Integer)
      m_Ante = Value
    End Set
  End Property

  Private m_Dealer As Integer = 0
  Public Property Dealer() As Integer
    Get
      Return m_Dealer
    End Get
    Set(ByVal Value As Integer)
      m_Dealer = Value
    End Set
  End Property


  Public Sub ClearWilds()
    m_Wilds = Nothing
  End Sub

  ''' <summary>
  ''' Appends to any existing wild list instead of replacing it, so call ClearWilds first to start a
  ''' new set. Duplicate ranks are kept and each one counts in NumWildCards.
  ''' </summary>
  Public Sub SetWilds(ByVal iWilds() As Integer)
    If m_Wilds Is Nothing Then
      m_Wilds = New System.Collections.ArrayList
    End If
    Dim i As Integer
    For Each i In iWilds
      m_Wilds.Add(i)
    Next
  End Sub

  Public Sub AddWild(ByVal iWild As Integer)
    If m_Wilds Is Nothing Then
      m_Wilds = New System.Collections.ArrayList
    End If
    m_Wilds.Add(iWild)
  End Sub

  ''' <summary>
  ''' Matches on rank only, so every suit of a wild rank counts as wild.
  ''' </summary>
  Public Function IsWild(ByVal card As cCard) As Boolean
    If m_Wilds Is Nothing Then
      Return False
    Else
      If m_Wilds.Contains(card.Rank) Then
        Return True
      Else
        Return False
      End If
    End If
  End Function
End Class
