Partial Public Class cCard

 Public Sub New()
 End Sub

 Public Sub New(ByVal iRank As Integer, ByVal eSuit As SUITENUM)
   m_Rank = iRank
   m_Suit = eSuit
 End Sub

 ''' <summary>
 ''' Places the card in its hand. The face is drawn one pixel short of the bottom so that stacked
 ''' cards stay apart.
 ''' </summary>
 Public Sub SetLayout(ByVal r As Rectangle, ByVal fnt As Font)
   m_Rect = r
   m_Rect1 = New Rectangle(r.X, r.Y, r.Width, r.Height - 1)
   m_Font = fnt
 End Sub

End Class
