' Represents one playing card as a rank from 2 to 14, a suit and a face-down flag, and paints it
' either as a two-letter text label or as a cell cut from a vertical strip image of 52 cards. Draw
' renders an instance into its own stored rectangles. It asks global state whether hidden cards
' should be revealed and which deck style is chosen, and IsWild asks the current game. The shared
' DrawCard paints any rank and suit into bounds the caller supplies, using the same deck rules.
' GetInfoFromIndex maps a 0 to 51 deck position to a rank and suit.
Option Strict On

Imports SolsaRia

Partial Public Class cCard

#Region " Data Members "

 ''' <summary>
 ''' The first four members are numbered 0 to 3, and Draw and GetInfoFromIndex rely on that order
 ''' when they multiply or divide by 13; ANY has no name in SuitText.
 ''' </summary>
 Public Enum SUITENUM
  CLUBS
  DIAMONDS
  HEARTS
  SPADES
  ANY
 End Enum

 ''' <summary>
 ''' Holds 2 through 14, with 11 to 14 standing for Jack, Queen, King and Ace as RankText shows.
 ''' </summary>
 Private m_Rank As Integer
 Private m_Suit As SUITENUM
 Protected m_IsDown As Boolean

 ''' <summary>
 ''' Full card area: the text label, every image and the black border are placed here, while the
 ''' green back and the white text background use m_Rect1.
 ''' </summary>
 Private m_Rect As Rectangle
 Private m_Rect1 As Rectangle 'leaves space off the bottom for the betting
 Private m_Font As Font
 Public Visible As Boolean

#End Region

 Public Function Clone() As cCard
   Dim ci As New cCard(m_Rank, m_Suit)
   ' The face-down state is copied too, unlike SetCardInfo.
   ci.m_IsDown = m_IsDown
   Return ci
 End Function

 Public Sub SetCardInfo(ByVal ci As cCard)
   ' Only rank and suit are copied, so this card keeps its own rectangles, font and face-down flag
   ' and callers set IsDown separately.
   m_Rank = ci.Rank
   m_Suit = ci.Suit
 End Sub
 Public ReadOnly Property Rect() As Rectangle
   Get
     Return m_Rect
   End Get
 End Property
 Public Property Rank() As Integer
   Get
     Return m_Rank
   End Get
   Set(ByVal Value As Integer)
     m_Rank = Value
   End Set
 End Property

 Public Property Suit() As SUITENUM
   Get
     Return m_Suit
   End Get
   Set(ByVal Value As SUITENUM)
     m_Suit = Value
   End Set
 End Property

 Public Property IsDown() As Boolean
   Get
     Return m_IsDown
   End Get
   Set(ByVal Value As Boolean)
     m_IsDown = Value
   End Set
 End Property

 Public ReadOnly Property IsWild() As Boolean
   Get
     ' Wildness is decided by the current game rules rather than stored on the card, so the answer
     ' can change when the rules do.
     Return g_cPokerGame.IsWild(Me)
   End Get
 End Property


#Region " Draw Funcitons and Props "
 Public Overloads Shared ReadOnly Property SuitText(ByVal _suit As SUITENUM) As String
   Get
     Dim sRetVal As String = ""

     ' ANY falls through and yields an empty string.
     Select Case _suit
       Case SUITENUM.CLUBS
         sRetVal = "Clubs"
       Case SUITENUM.DIAMONDS
         sRetVal = "Diamonds"
       Case SUITENUM.HEARTS
         sRetVal = "Hearts"
       Case SUITENUM.SPADES
         sRetVal = "Spades"
     End Select
     Return sRetVal
   End Get
 End Property
 Public Overloads Shared ReadOnly Property RankText(ByVal _rank As Integer) As String
   Get
     ' Ranks below 10, and any number outside 10 to 14, come back as plain digits, so 7 gives "7".
     Select Case _rank
       Case 10
         Return "Ten"
       Case 11
         Return "Jack"
       Case 12
         Return "Queen"
       Case 13
         Return "King"
       Case 14
         Return "Ace"
       Case Else
         Return _rank.ToString
     End Select
   End Get
 End Property

 Public Shared Function GetInfoFromIndex(ByVal iIndex As Integer) As cCard
   Dim ci As New cCard()

   ' Indices run suit by suit: 27 gives 27 Mod 13 + 2 = 3 and Floor(27 / 13) = 2, the three of
   ' hearts.
   ci.Rank = iIndex Mod 13 + 2
   ci.Suit = CType(Math.Floor(iIndex / 13), SUITENUM)

   Return ci
 End Function

 Public Sub Draw(ByVal g As System.Drawing.Graphics, ByVal bIsHuman As Boolean)
   ' The back is shown only when the card is down, the hand is not the human player's, and the
   ' global reveal flag is off.
   If m_IsDown And Not bIsHuman And Not g_CheatShowAllCards Then 'draw back of card
     Dim sb As New SolidBrush(Color.LightGreen)
     Dim backRect As Rectangle = m_Rect1
     'use larger back for other deck
     If g_UserOptions.Deck = 2 Then
       ' Deck 2 draws at twice the size, so position as well as size is doubled to keep cards
       ' spread out at the larger scale.
       backRect.X *= 2
       backRect.Y *= 2
       backRect.Width *= 2
       backRect.Height *= 2
     End If
     g.FillRectangle(sb, backRect)
     sb.Dispose()
   Else
     'Draw by deck preference
     Select Case g_UserOptions.Deck
    'Text Deck
       Case 0
         'draw card background
         Dim sb As New SolidBrush(Color.White)
         g.FillRectangle(sb, m_Rect1)
         sb.Dispose()
         Dim sCard As String = ""
         ' Taking the first letter of each name gives a two-character label such as "TH" for the
         ' ten of hearts or "AS" for the ace of spades.
         sCard = RankText(m_Rank).Substring(0, 1) & SuitText(m_Suit).Substring(0, 1)
         Dim cInk As Color = Color.Black
         Select Case m_Suit
           Case SUITENUM.HEARTS, SUITENUM.DIAMONDS
             cInk = Color.Red
         End Select
         cGraphics.DrawText(g, m_Rect, sCard, cInk, m_Font, cGraphics.TEXTALIGNX.CENTER, cGraphics.TEXTALIGNY.MIDDLE)
       Case Else
         'draw image
         Dim iIndex As Integer = m_Rank - 1
         ' The strip stores the ace first, so the ace (14) wraps from 13 to 0 while 2 to King sit
         ' in rows 1 to 12; the queen of spades becomes 11 + 3 * 13 = 50.
         If iIndex >= 13 Then iIndex = 0
         iIndex = iIndex + (Convert.ToInt32(m_Suit) * 13)

         'We need to do some true scaling now
         Dim sourceImage As Rectangle
         Dim destImage As Rectangle

         'Use the appropriate set of cards
         If g_UserOptions.Deck = 2 Then
           ' Each card in the large strip is 44 by 64 pixels, stacked vertically, so row 50 starts
           ' at y = 3200.
           sourceImage = New Rectangle(0, iIndex * 64, 44, 64) 'for the cards
           destImage = New Rectangle(m_Rect.X * 2, m_Rect.Y * 2, m_Rect.Width * 2, m_Rect.Height * 2) 'scale it up
           g.DrawImage(My.Resources.DeckOCards_44_4bit, destImage, sourceImage, GraphicsUnit.Pixel)
         Else
           sourceImage = New Rectangle(0, iIndex * 32, 22, 32) 'for the cards
           destImage = New Rectangle(m_Rect.X, m_Rect.Y, m_Rect.Width, m_Rect.Height) 'for the cards
           g.DrawImage(My.Resources.DeckOCards_22_4bit, destImage, sourceImage, GraphicsUnit.Pixel)
         End If

     End Select
   End If
   ' Every branch, the face-down one included, ends with the black outline on m_Rect.
   cGraphics.DrawBoxInside(g, m_Rect, Color.Black)
 End Sub


 Public Shared Sub DrawCard(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal _Rank As Integer, ByVal _Suit As SUITENUM, ByVal iDeck As Integer)
   ' Any rank below 2, such as a default card of rank 0, is painted as the back, because this
   ' method has no face-down flag.
   If _Rank < 2 Then
     'draw back of card
     Dim sb As New SolidBrush(Color.LightGreen)
     'use larger back for other deck
     If iDeck = 2 Then
       bounds.X *= 2
       bounds.Y *= 2
       bounds.Width *= 2
       bounds.Height *= 2
     End If
     g.FillRectangle(sb, bounds)
     sb.Dispose()
   Else

     Select Case iDeck
       Case 0
         'draw card background
         Dim sb As New SolidBrush(Color.White)
         g.FillRectangle(sb, bounds)
         sb.Dispose()
         Dim sCard As String = ""
         sCard = RankText(_Rank).Substring(0, 1) & SuitText(_Suit).Substring(0, 1)
         Dim cInk As Color = Color.Black
         Select Case _Suit
           Case SUITENUM.HEARTS, SUITENUM.DIAMONDS
             cInk = Color.Red
         End Select
         ' A font is built and disposed on each call, as a shared method has no m_Font to use.
         Dim font As New Font("Tahoma", 8, FontStyle.Bold)
         cGraphics.DrawText(g, bounds, sCard, cInk, font, cGraphics.TEXTALIGNX.CENTER, cGraphics.TEXTALIGNY.MIDDLE)
         font.Dispose()
       Case Else
         'draw image
         Dim iIndex As Integer = _Rank - 1
         ' Same strip lookup as Draw: the ace wraps to row 0, then suit times 13 is added.
         If iIndex >= 13 Then iIndex = 0
         iIndex = iIndex + (Convert.ToInt32(_Suit) * 13)

         'We need to do som true scaling now
         Dim sourceImage As Rectangle
         Dim destImage As Rectangle

         'Use the appropriate set of cards
         If iDeck = 2 Then
           sourceImage = New Rectangle(0, iIndex * 64, 44, 64) 'for the cards
           destImage = New Rectangle(bounds.X * 2, bounds.Y * 2, bounds.Width * 2, bounds.Height * 2) 'scale it up
           g.DrawImage(My.Resources.DeckOCards_44_4bit, destImage, sourceImage, GraphicsUnit.Pixel)
         Else
           sourceImage = New Rectangle(0, iIndex * 32, 22, 32) 'for the cards
           destImage = New Rectangle(bounds.X, bounds.Y, bounds.Width, bounds.Height) 'for the cards
           g.DrawImage(My.Resources.DeckOCards_22_4bit, destImage, sourceImage, GraphicsUnit.Pixel)
         End If
     End Select
   End If
   cGraphics.DrawBoxInside(g, bounds, Color.Black)
 End Sub

#End Region

End Class
