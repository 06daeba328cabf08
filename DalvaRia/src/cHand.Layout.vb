Partial Public Class cHand

 Private m_CardFont As New Font("Tahoma", 7, FontStyle.Bold)

 ''' <summary>
 ''' Stacks the seven card slots from the top, each a full-width strip, in the space above the
 ''' 32-pixel seat icon and its 2-pixel gap. Deck 2 draws every rectangle doubled, so its layout is
 ''' made at half size.
 ''' </summary>
 Private Sub cHand_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
   Dim iScale As Integer = 1
   If g_UserOptions IsNot Nothing AndAlso g_UserOptions.Deck = 2 Then iScale = 2
   Dim iWidth As Integer = Me.Width \ iScale
   Dim iCardHeight As Integer = (Me.Height \ iScale - 34) \ m_Cards.Length
   For n As Integer = 0 To m_Cards.Length - 1
     m_Cards(n).SetLayout(New Rectangle(0, n * iCardHeight, iWidth, iCardHeight), m_CardFont)
   Next
 End Sub

End Class
