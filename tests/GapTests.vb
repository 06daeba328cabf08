Imports DalvaRia
Imports SolsaRia

Public Class GapTests
    <Fact>
    Public Sub ProcessEntryKeepsItsLayoutBothWays()
        OnUi(Sub()
                 Dim empty As Byte() = New cCoreDLLProcess().ToByteArray()
                 ' An empty entry serialises to 564 bytes, and its first four bytes hold that same
                 ' size.
                 Assert.Equal(564, empty.Length)
                 Assert.Equal(564, BitConverter.ToInt32(empty, 0))

                 ' A 564-byte buffer with the PID at byte 8 and the UTF-16 name at byte 36, the
                 ' offsets the constructor reads; ToByteArray must write both back at the same
                 ' places for the round trip below.
                 Dim bytes(563) As Byte
                 BitConverter.GetBytes(1234).CopyTo(bytes, 8)
                 System.Text.Encoding.Unicode.GetBytes("poker.exe").CopyTo(bytes, 36)
                 Dim p As New cCoreDLLProcess(bytes)
                 Assert.Equal(1234, p.PID)
                 Assert.Equal("poker.exe", p.Name)

                 Dim back As Byte() = p.ToByteArray()
                 Assert.Equal(1234, BitConverter.ToInt32(back, 8))
                 Assert.Equal("poker.exe", New cCoreDLLProcess(back).Name)
             End Sub)
    End Sub

    <Fact>
    Public Sub SevenCardsStackAboveTheSeatIcon()
        OnUi(Sub()
                 g_Init()
                 ' Seven cards in a 20 by 140 hand: each spans the full width, is at least 12
                 ' high, ends at or above y = 106, leaving the bottom 34 pixels free, and starts
                 ' no higher than the previous card's bottom.
                 Dim h As New cHand(0) With {.Width = 20, .Height = 140}
                 For n As Integer = 0 To 6
                     Dim r As Rectangle = h.Cards(n).Rect
                     Assert.Equal(20, r.Width)
                     Assert.True(r.Height >= 12)
                     Assert.True(r.Bottom <= 140 - 34)
                     If n > 0 Then Assert.True(r.Top >= h.Cards(n - 1).Rect.Bottom)
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub CardGraphicsFollowTheScreenSize()
        OnUi(Sub()
                 g_Init()
                 g_UserOptions.Deck = 1
                 ' With True, deck 1 becomes 2, and with False it goes back to 1, while deck 0
                 ' stays 0 either way.
                 g_RefreshOptions(True)
                 Assert.Equal(2, g_UserOptions.Deck)
                 g_RefreshOptions(False)
                 Assert.Equal(1, g_UserOptions.Deck)
                 g_UserOptions.Deck = 0
                 g_RefreshOptions(True)
                 Assert.Equal(0, g_UserOptions.Deck)
             End Sub)
    End Sub
End Class
