' Shared helpers draw borders, boxes, aligned text, circles, lines and grids onto a Graphics the
' caller supplies. Each call makes its own pen or brush from a color and disposes of it before
' returning. DrawText measures a string, places it inside a rectangle, and returns where the text
' ends so callers can stack lines. GetControlBounds and DrawControlBorder follow the same rule:
' the border takes the outer pixel ring, and the bounds are the area inside it.
Imports System
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms


Public Class cGraphics

  ''' <summary>
  ''' Shrinks the client area by one pixel on every side, so a 100x50 client gives (1,1,98,48), the
  ''' interior inside the ring DrawControlBorder draws.
  ''' </summary>
  Public Shared Function GetControlBounds(ByVal ctrl As Control) As Rectangle
    Dim r As Rectangle = ctrl.ClientRectangle
    r.X += 1
    r.Y += 1
    r.Width -= 2
    r.Height -= 2

    Return r
  End Function


  ''' <summary>
  ''' DrawRectangle puts the right and bottom edges at X+Width and Y+Height, so the size is cut by
  ''' one to keep them visible; a 100-wide client gets edges at 0 and 99.
  ''' </summary>
  Public Shared Sub DrawControlBorder(ByVal ctrl As Control, ByVal g As Graphics, ByVal c As Color)
    Dim r As Rectangle = ctrl.ClientRectangle
    r.Width -= 1
    r.Height -= 1
    DrawBox(g, r, c)
  End Sub


  Public Shared Sub DrawBox(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal c As Color)
    Dim p As Pen = New Pen(c)
    g.DrawRectangle(p, bounds)
    p.Dispose()
  End Sub


  ''' <summary>
  ''' Applies the same one-pixel cut to any rectangle, so the outline stays within bounds.
  ''' </summary>
  Public Shared Sub DrawBoxInside(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal c As Color)
    Dim p As Pen = New Pen(c)
    bounds.Width -= 1
    bounds.Height -= 1
    g.DrawRectangle(p, bounds)
    p.Dispose()
  End Sub


  Public Shared Sub DrawBoxFilled(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal c As Color)
    Dim b As Brush = New SolidBrush(c)
    g.FillRectangle(b, bounds)
    b.Dispose()
  End Sub


  Public Shared Sub DrawBoxAndText(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal cLine As Color, ByVal sText As String, ByVal Fnt As Font, ByVal cText As Color)
    DrawBox(g, bounds, cLine)
    Dim b As Brush = New SolidBrush(cText)
    Dim sz As SizeF = g.MeasureString(sText, Fnt)
    Dim dy As Single
    dy = CSng((bounds.Height - sz.Height) / 2)
    dy += bounds.Top
    g.DrawString(sText, Fnt, b, bounds.X + 2, dy)
    b.Dispose()
  End Sub


  Public Enum TEXTALIGNX
    LEFT
    CENTER
    RIGHT
  End Enum

  Public Enum TEXTALIGNY
    TOP
    MIDDLE
    BOTTOM
  End Enum

  ''' <summary>
  ''' Returns the y just below the text. For example, bounds (0,10,100,40) with 40x12 text, CENTER
  ''' and MIDDLE give dx 0+1+30=31, dy 10+14=24, and a return of 36.
  ''' </summary>
  Public Shared Function DrawText(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal sText As String, ByVal cText As Color, ByVal fnt As Font, _
  Optional ByVal tax As TEXTALIGNX = TEXTALIGNX.LEFT, _
  Optional ByVal tay As TEXTALIGNY = TEXTALIGNY.TOP) As Integer
    Dim b As Brush = New SolidBrush(cText)
    Dim sz As SizeF = g.MeasureString(sText, fnt)

    Dim dy As Single = bounds.Top
    Dim dx As Single = bounds.X
    ' LEFT adds a two-pixel margin and CENTER a one-pixel nudge. RIGHT puts the text's end on the
    ' right edge. Text wider than the bounds gets a smaller or negative offset and is not clipped.
    Select Case tax
      Case TEXTALIGNX.LEFT
        dx += 2
      Case TEXTALIGNX.CENTER
        dx += 1 + CSng((bounds.Width - sz.Width) / 2)
      Case TEXTALIGNX.RIGHT
        dx += bounds.Width - sz.Width
    End Select
    Select Case tay
      Case TEXTALIGNY.MIDDLE
        dy += CSng((bounds.Height - sz.Height) / 2)
      Case TEXTALIGNY.BOTTOM
        dy += bounds.Height - sz.Height
    End Select

    g.DrawString(sText, fnt, b, dx, dy)
    b.Dispose()
    Return CInt(dy + sz.Height)
  End Function

  ''' <summary>
  ''' The circle of diameter d is centered on the midpoint of the two points and is not fitted to
  ''' them: (0,0)-(10,10) with d 6 covers (2,2) to (8,8).
  ''' </summary>
  Public Shared Sub DrawCircle(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal d As Integer, ByVal cLine As Color, ByVal bFilled As Boolean)
    Dim x As Integer = CInt(x1 + (x2 - x1) / 2)
    Dim y As Integer = CInt(y1 + (y2 - y1) / 2)
    If Not bFilled Then
      Dim pen As Pen = New Pen(cLine)
      g.DrawEllipse(pen, CInt(x - d / 2), CInt(y - d / 2), d, d)
      pen.Dispose()
    Else
      Dim brsh As Brush = New SolidBrush(cLine)
      g.FillEllipse(brsh, CInt(x - d / 2), CInt(y - d / 2), d, d)
      brsh.Dispose()
    End If
  End Sub


  Public Shared Sub DrawCircleText(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal d As Integer, _
                      ByVal cLine As Color, ByVal bFilled As Boolean, _
                      ByVal sText As String, ByVal txtColor As Color, ByVal fnt As Font)
    Dim x As Integer = CInt(x1 + (x2 - x1) / 2)
    Dim y As Integer = CInt(y1 + (y2 - y1) / 2)
    If Not bFilled Then
      Dim pen As Pen = New Pen(cLine)
      g.DrawEllipse(pen, CInt(x - d / 2), CInt(y - d / 2), d, d)
      pen.Dispose()
    Else
      Dim brsh As Brush = New SolidBrush(cLine)
      g.FillEllipse(brsh, CInt(x - d / 2), CInt(y - d / 2), d, d)
      brsh.Dispose()
    End If
    Dim dd As Integer = CInt(d / 2)
    ' The text uses DrawText's left and top defaults, starting from the circle's upper-left corner
    ' moved one pixel right and one up.
    DrawText(g, New Rectangle(x - dd + 1, y - dd - 1, x + dd + 1, y + dd - 1), sText, txtColor, fnt)
  End Sub

  Public Shared Sub DrawLine(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal cLine As Color)
    Dim pen As Pen = New Pen(cLine)
    g.DrawLine(pen, x1, y1, x2, y2)
    pen.Dispose()
  End Sub
  ''' <summary>
  ''' Draws the line as given, then one pixel down-right and one up-left, for a three-pixel stroke.
  ''' </summary>
  Public Shared Sub DrawLineThick(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal cLine As Color)
    DrawLine(g, x1, y1, x2, y2, cLine)
    DrawLine(g, x1 + 1, y1 + 1, x2 + 1, y2 + 1, cLine)
    DrawLine(g, x1 - 1, y1 - 1, x2 - 1, y2 - 1, cLine)
  End Sub

  Public Shared Sub DrawTack(ByVal g As Graphics, ByVal pt As Point, ByVal c As Color)
    DrawLine(g, pt.X - 8, pt.Y - 8, pt.X + 8, pt.Y + 8, c)
    DrawLine(g, pt.X + 8, pt.Y - 8, pt.X - 8, pt.Y + 8, c)
  End Sub

  Public Shared Sub DrawGrid(ByVal g As Graphics, ByVal ctrl As Control, ByVal ptCenter As Point, ByVal ptSize As Point, ByVal cCenter As Color, ByVal cLines As Color)
    Dim r As Rectangle = ctrl.ClientRectangle()

    ' Steps back past the client origin, then forward to the first grid position at or after it,
    ' so the lines stay aligned with ptCenter. For example, origin 0, center 25 and step 10 go 15,
    ' 5, -5, then 5. Both steps must be positive or these loops never end.
    Dim pt As Point = ptCenter
    While pt.X > r.X
      pt.X -= ptSize.X
    End While
    While pt.X < r.X
      pt.X += ptSize.X
    End While
    While pt.Y > r.Y
      pt.Y -= ptSize.Y
    End While
    While pt.Y < r.Y
      pt.Y += ptSize.Y
    End While

    ' Only the line exactly at ptCenter gets cCenter.
    For x As Integer = pt.X To r.Width Step ptSize.X
      If x = ptCenter.X Then
        DrawLine(g, x, 0, x, r.Height, cCenter)
      Else
        DrawLine(g, x, 0, x, r.Height, cLines)
      End If
    Next

    For y As Integer = pt.Y To r.Height Step ptSize.Y
      If y = ptCenter.Y Then
        DrawLine(g, 0, y, r.Width, y, cCenter)
      Else
        DrawLine(g, 0, y, r.Width, y, cLines)
      End If
    Next
  End Sub


End Class
