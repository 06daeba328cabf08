' A panel that shows one player's seat: up to seven cards, a seat or dealer icon, a fold state and
' cached odds. Dealing copies a card's rank and suit into a slot made at construction, lets the
' game decide from the slot position whether it lies face down, and repaints just that card. Only
' slots below the dealt count are painted, searched or counted. Init starts a round by resetting
' that count rather than clearing slots, and skip mode suppresses both the paint handler and
' per-card invalidation.
Option Strict On

Partial Public Class cHand
 Inherits Panel

#Region " Data Memebers "

 ''' <summary>
 ''' Seven slots (indices 0 to 6), created once in New and reused; dealing overwrites their rank and
 ''' suit rather than replacing them.
 ''' </summary>
 Private m_Cards(6) As cCard
 Private m_CardSize As Size
 Protected m_IsHuman As Boolean = False
 Private m_IsDealer As Boolean = False
 Protected m_NumCardsDealt As Integer = 0 'number of cards that have been dealt to the hand
 Protected m_Folded As Boolean
 Private m_SkipMode As Boolean = False
 Protected m_iIndex As Integer
 Private m_cOddsHaving As cPokerGuess.cOddsHaving

#End Region


#Region " Properties "

 Public Property OddsHaving() As cPokerGuess.cOddsHaving
   Get
     Return m_cOddsHaving
   End Get
   Set(ByVal Value As cPokerGuess.cOddsHaving)
     m_cOddsHaving = Value
   End Set
 End Property
#End Region

 ''' <summary>Deep copy of the hand.</summary>
 Public Function Clone() As cHand
   ' SkipMode, card size and OddsHaving are not copied and start at their defaults in the clone.
   Dim hRetVal As New cHand(m_iIndex)

   For n As Integer = 0 To m_Cards.Length - 1
     ' Writes go through Cards, which returns the clone's own array, replacing the face-down cards
     ' made by its constructor.
     hRetVal.Cards(n) = m_Cards(n).Clone
   Next

   hRetVal.m_Folded = m_Folded
   hRetVal.m_iIndex = m_iIndex
   hRetVal.m_IsDealer = m_IsDealer
   hRetVal.m_IsHuman = m_IsHuman
   hRetVal.m_NumCardsDealt = m_NumCardsDealt
   Return hRetVal
 End Function

 Public Sub New(ByVal iIndex As Integer)
   MyBase.New()

   m_iIndex = iIndex

   ' Every slot gets a face-down card, so each slot holds a card before any deal.
   For n As Integer = (m_Cards.Length - 1) To 0 Step -1
     m_Cards(n) = New cCard()
     m_Cards(n).IsDown = True
   Next

   m_Folded = False
   AddHandler Me.Resize, AddressOf cHand_Resize
 End Sub

 Private Sub cHand_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
   If m_SkipMode Then Exit Sub


   If m_IsDealer Then
     ' The 32-pixel icon is centred horizontally on the bottom edge; seat icons sit 2 pixels
     ' higher.
     e.Graphics.DrawImage(My.Resources.PokerHand, CInt((Me.Size.Width - 32) / 2), Me.Size.Height - 32)
   Else
     Dim iLeft As Integer = CInt((Me.Size.Width - 32) / 2), iTop As Integer = Me.Size.Height - 32 - 2
     ' Seat indices outside 0 to 6 draw no icon.
     Select Case m_iIndex
       Case 0
         e.Graphics.DrawImage(My.Resources.Poker1, iLeft, iTop)
       Case 1
         e.Graphics.DrawImage(My.Resources.Poker2, iLeft, iTop)
       Case 2
         e.Graphics.DrawImage(My.Resources.Poker3, iLeft, iTop)
       Case 3
         e.Graphics.DrawImage(My.Resources.Poker4, iLeft, iTop)
       Case 4
         e.Graphics.DrawImage(My.Resources.Poker5, iLeft, iTop)
       Case 5
         e.Graphics.DrawImage(My.Resources.Poker6, iLeft, iTop)
       Case 6
         e.Graphics.DrawImage(My.Resources.Poker7, iLeft, iTop)
     End Select
   End If

   'draw cards
   For n As Integer = 0 To m_NumCardsDealt - 1
     ' IsHuman is passed so the human player's own down cards are drawn face up.
     Me.m_Cards(n).Draw(e.Graphics, m_IsHuman)
   Next


 End Sub

 Public Function CardIsShowing(ByVal iRank As Integer, ByVal iSuit As cCard.SUITENUM, ByVal bIncludeDownCards As Boolean) As Boolean
   For n As Integer = 0 To m_NumCardsDealt - 1
     ' Down cards are skipped unless bIncludeDownCards is set.
     If (Not m_Cards(n).IsDown Or bIncludeDownCards) Then
       If m_Cards(n).Rank = iRank And m_Cards(n).Suit = iSuit Then
         Return True
       End If
     End If
   Next
   Return False
 End Function

 Public Property Folded() As Boolean
   Get
     Return m_Folded
   End Get
   Set(ByVal Value As Boolean)
     m_Folded = Value
     ' Folding turns every dealt card face down and repaints at once; unfolding leaves the cards
     ' as they are.
     If m_Folded Then
       For n As Integer = 0 To m_NumCardsDealt - 1
         m_Cards(n).IsDown = True
       Next
     End If
     Me.Refresh()
   End Set
 End Property

 Public Property SkipMode() As Boolean
   Get
     Return m_SkipMode
   End Get
   Set(ByVal Value As Boolean)
     m_SkipMode = Value
   End Set
 End Property

 Public ReadOnly Property Cards() As cCard()
   Get
     Return m_Cards
   End Get
 End Property

 Default Public ReadOnly Property Card(ByVal iIndex As Integer) As cCard
   Get
     Return m_Cards(iIndex)
   End Get
 End Property

 Public ReadOnly Property CardsDealt() As Integer
   Get
     Return m_NumCardsDealt
   End Get
 End Property


#Region " Num Wilds "
 Public ReadOnly Property NumWilds(ByVal bUpCardsOnly As Boolean) As Integer
   Get
     Dim iRet As Integer = 0

     For n As Integer = 0 To m_NumCardsDealt - 1
       If m_Cards(n).IsWild Then
         ' With bUpCardsOnly set, wild cards lying face down are not counted.
         If Not bUpCardsOnly OrElse Not m_Cards(n).IsDown Then
           iRet += 1
         End If
       End If
     Next
     Return iRet
   End Get
 End Property
#End Region

 Public Property IsHuman() As Boolean
   Get
     Return m_IsHuman
   End Get
   Set(ByVal Value As Boolean)
     m_IsHuman = Value
   End Set
 End Property

 Public Property IsDealer() As Boolean
   Get
     Return m_IsDealer
   End Get
   Set(ByVal Value As Boolean)
     m_IsDealer = Value
   End Set
 End Property

 Public Property NumCardsDealt() As Integer
   Get
     Return m_NumCardsDealt
   End Get
   Set(ByVal Value As Integer)
     m_NumCardsDealt = Value
   End Set
 End Property

 'start a new round of betting
 Public Sub Init()
   m_cOddsHaving = Nothing 'reset the odds concept
   ' Old cards stay in their slots but fall outside the dealt count, so painting, searches and
   ' wild counts ignore them.
   m_NumCardsDealt = 0
   m_Folded = False
   m_SkipMode = False

   Me.Refresh()
 End Sub

 'deals a card to the hand
 Public Overloads Sub DealCard(ByVal iIndex As Integer, ByVal ci As cCard, Optional ByVal bSkipMode As Boolean = False)
   ' The count follows the slot just dealt, so dealing slot 4 makes CardsDealt 5 whatever the
   ' lower slots hold; an index above 6 throws IndexOutOfRangeException.
   m_NumCardsDealt = iIndex + 1
   m_Cards(iIndex).SetCardInfo(ci)
   m_Cards(iIndex).IsDown = g_cPokerGame.ShouldCardBeDown(iIndex)

   If Not (m_SkipMode) AndAlso Not (bSkipMode) Then
     ' Only this card's area is invalidated, so the panel repaints just that card.
     Me.Invalidate(m_Cards(iIndex).Rect)
   End If
 End Sub

 'deals a card to the hand
 Public Overloads Sub DealCard(ByVal ci As cCard)
   ' Appends at the next free slot: with two cards dealt, this fills slot 2 and the count becomes
   ' 3.
   DealCard(m_NumCardsDealt, ci)
 End Sub

 Public Sub ShowAllCards()
   ' All seven slots are turned up, undealt ones included, which stay hidden only because painting
   ' stops at the dealt count.
   For Each ci As cCard In m_Cards
     If ci IsNot Nothing Then ci.IsDown = False
   Next
   Me.Refresh()
 End Sub

End Class
