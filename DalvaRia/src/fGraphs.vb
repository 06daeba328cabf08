' Builds four bar graphs of per-player statistics when the form loads: current cash, hands won,
' hands folded and best cash, read from the first seven entries of g_Players. Each graph is a
' ucGraph created at run time, added to the form, raised above the designer controls and placed
' just under its label. One width, one height and one colour array are shared by all four. Index i
' in every data array and in the colour array refers to the same player, so each player keeps one
' colour across the graphs.
Imports SolsaRia

Public Class fGraphs

    Private Sub fGraphs_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub

    Private Sub fGraphs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "DalvaRia"
        Me.Label1.Text = "Current Cash"

        ' Each graph is half the client width minus 8 wide. For example, a width of 240 gives 112.
        ' A width of 241 gives 112.5, which CInt rounds to the even 112. It reaches down to the
        ' next label in its column: 81 high with the designer's labels.
        Dim rBarHeight As Integer = Me.Label2.Top - Me.Label1.Bottom + 3
        Dim iBarWidth As Integer = CInt(Me.ClientSize.Width / 2 - 8)

        Dim dData() As Double = Nothing
        Dim dWon() As Double = Nothing
        ' Indexes 0 to 6 are read directly, so g_Players must hold at least seven players.
        dData = New Double() {g_Players(0).Cash, g_Players(1).Cash, g_Players(2).Cash, g_Players(3).Cash, g_Players(4).Cash, g_Players(5).Cash, g_Players(6).Cash}
        Dim colBarColors() As System.Drawing.Color = Nothing
        ' Colour i pairs with player i, so this array must stay the same length and order as the
        ' data arrays.
        colBarColors = New System.Drawing.Color() {Color.Blue, Color.DarkRed, Color.Green, Color.Yellow, Color.Purple, Color.Cyan, Color.Orange}
        Me.UcGraph1 = New ucGraph()
        Me.Controls.Add(Me.UcGraph1)
        ' The graph overlaps the bottom 3 pixels of its label, and bringing it to the front keeps
        ' it drawn over the label.
        Me.UcGraph1.BringToFront()
        ' The top is Label1.Bottom - 3 and the height is Label2.Top - Label1.Bottom + 3, so the
        ' bottom edge lands exactly on Label2.Top.
        Me.UcGraph1.Bounds = New System.Drawing.Rectangle(Me.Label1.Left, Me.Label1.Bottom - 3, iBarWidth, rBarHeight)
        Me.UcGraph1.SetData(dData, colBarColors)

        Me.Label2.Text = "Hands Won"
        dWon = New Double() {g_Players(0).HandsWon, g_Players(1).HandsWon, g_Players(2).HandsWon, g_Players(3).HandsWon, g_Players(4).HandsWon, g_Players(5).HandsWon, g_Players(6).HandsWon}

        Me.UcGraph2 = New ucGraph()
        Me.Controls.Add(Me.UcGraph2)
        Me.UcGraph2.BringToFront()
        Me.UcGraph2.Bounds = New System.Drawing.Rectangle(Me.Label2.Left, Me.Label2.Bottom - 3, iBarWidth, rBarHeight)
        Me.UcGraph2.SetData(dWon, colBarColors)

        Me.Label3.Text = "Hands Folded"
        Me.UcGraph3 = New ucGraph()
        Me.Controls.Add(Me.UcGraph3)
        Me.UcGraph3.BringToFront()
        Me.UcGraph3.Bounds = New System.Drawing.Rectangle(Me.Label3.Left, Me.Label3.Bottom - 3, iBarWidth, rBarHeight)
        Me.UcGraph3.SetData(dWon, colBarColors)

        ' A new array is built here rather than overwriting dData, so the array already passed to
        ' UcGraph1 keeps the cash values.
        dData = New Double() {g_Players(0).HandsFolded, g_Players(1).HandsFolded, g_Players(2).HandsFolded, g_Players(3).HandsFolded, g_Players(4).HandsFolded, g_Players(5).HandsFolded, g_Players(6).HandsFolded}
        Me.UcGraph3.SetData(dData, colBarColors)

        Me.Label4.Text = "Most Money"
        Me.UcGraph4 = New ucGraph()
        Me.Controls.Add(Me.UcGraph4)
        Me.UcGraph4.BringToFront()
        Me.UcGraph4.Bounds = New System.Drawing.Rectangle(Me.Label4.Left, Me.Label4.Bottom - 3, iBarWidth, rBarHeight)
        Me.UcGraph4.SetData(dWon, colBarColors)

        dData = New Double() {g_Players(0).BestCash, g_Players(1).BestCash, g_Players(2).BestCash, g_Players(3).BestCash, g_Players(4).BestCash, g_Players(5).BestCash, g_Players(6).BestCash}
        Me.UcGraph4.SetData(dData, colBarColors)

    End Sub
    Private UcGraph1 As ucGraph
    Private UcGraph2 As ucGraph
    Private UcGraph3 As ucGraph
    Private UcGraph4 As ucGraph
End Class
