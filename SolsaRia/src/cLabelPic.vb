' A panel draws a picture stretched over its whole client area, with up to four horizontally
' centered captions on top. Each caption keeps its top, text, font, colors and shadow offset in
' parallel arrays that share one index from 0 to 3, and other indexes throw. Painting runs through
' the Draw handler hooked up in the constructor. RefreshText repaints one caption's strip after
' that caption changes.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Imports SolsaRia.cGraphics


Public Class cLabelPic
  Inherits Panel

  Private MAXNUMTEXT As Integer

  Private m_WelnorelTextTop() As Integer
  Private m_WelnorelText() As String
  Private m_WelnorelFont() As Font
  Private m_WelnorelForeColor() As Color
  Private m_WelnorelBackColor() As Color
  Private m_WelnorelDropshadowPosition() As Point
  Private m_Image As Image

  ''' <summary>
  ''' Makes room for four captions, empty until set, in the panel's font with no shadow.
  ''' </summary>
  Public Sub New()
    MAXNUMTEXT = 4
    ReDim m_WelnorelTextTop(MAXNUMTEXT - 1)
    ReDim m_WelnorelText(MAXNUMTEXT - 1)
    ReDim m_WelnorelFont(MAXNUMTEXT - 1)
    ReDim m_WelnorelForeColor(MAXNUMTEXT - 1)
    ReDim m_WelnorelBackColor(MAXNUMTEXT - 1)
    ReDim m_WelnorelDropshadowPosition(MAXNUMTEXT - 1)
    For i As Integer = 0 To MAXNUMTEXT - 1
      m_WelnorelText(i) = ""
      m_WelnorelFont(i) = Me.Font
    Next
    AddHandler Me.Paint, AddressOf Draw
  End Sub

  ''' <summary>
  ''' As the default property, it lets the control be indexed directly to set a caption's top in
  ''' pixels.
  ''' </summary>
  Default Public Property WelnorelTextTop(ByVal Index As Integer) As Integer
    Get
      Return m_WelnorelTextTop(Index)
    End Get
    Set(ByVal Value As Integer)
      m_WelnorelTextTop(Index) = Value
    End Set
  End Property

  Public Property WelnoRelText(ByVal Index) As String
    Get
      Return m_WelnorelText(Index)
    End Get
    Set(ByVal NewValue As String)
      m_WelnorelText(Index) = NewValue
    End Set
  End Property


  Public Property WelnoRelFont(ByVal Index As Integer) As Font
    Get
      Return m_WelnorelFont(Index)
    End Get
    Set(ByVal NewValue As Font)
      m_WelnorelFont(Index) = NewValue
    End Set
  End Property


  Public Property WelnoRelForeColor(ByVal Index As Integer) As Color
    Get
      Return m_WelnorelForeColor(Index)
    End Get
    Set(ByVal NewValue As Color)
      m_WelnorelForeColor(Index) = NewValue
    End Set
  End Property

  Public Property WelnoRelBackColor(ByVal Index As Integer) As Color
    Get
      Return m_WelnorelBackColor(Index)
    End Get
    Set(ByVal NewValue As Color)
      m_WelnorelBackColor(Index) = NewValue
    End Set
  End Property


  Public Property WelnorelDropshadowPosition(ByVal Index As Integer) As Point
    Get
      Return m_WelnorelDropshadowPosition(Index)
    End Get
    Set(ByVal NewValue As Point)
      m_WelnorelDropshadowPosition(Index) = NewValue
    End Set
  End Property


  Public Overloads Property Image() As Image
    Get
      Return m_Image
    End Get
    Set(ByVal NewValue As Image)
      m_Image = NewValue
    End Set
  End Property

  ''' <summary>
  ''' Measures with a Graphics taken from Parent, so the panel must already have a parent. It
  ''' invalidates only a text-sized strip centered across the panel at the caption's top; for
  ''' example, a 200-wide panel with 80-wide text invalidates from x 60.
  ''' </summary>
  Public Sub RefreshText(ByVal iIndex As Integer)
    Dim g As Graphics = Parent.CreateGraphics()
    Dim sz As SizeF = g.MeasureString(m_WelnorelText(iIndex), m_WelnorelFont(iIndex))
    g.Dispose()

    Dim r As Rectangle = New Rectangle( _
                      (Me.ClientSize.Width - sz.Width) / 2, _
                      m_WelnorelTextTop(iIndex), _
                      sz.Width, _
                      sz.Height)
    Me.Invalidate(r)
  End Sub

  ''' <summary>
  ''' Left empty so no background fill is drawn before Draw runs.
  ''' </summary>
  Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
  End Sub

  Private Sub Draw(ByVal sender As Object, ByVal e As PaintEventArgs)
    Dim g As Graphics = e.Graphics

    ' The whole image is scaled into the client rectangle, whatever its own size.
    If Not m_Image Is Nothing Then
      Dim srcRect As Rectangle = New Rectangle(0, 0, Image.Width, Image.Height)
      g.DrawImage(m_Image, Me.ClientRectangle, srcRect, GraphicsUnit.Pixel)
    End If

    For i As Integer = 0 To MAXNUMTEXT - 1
      ' Captions with empty text are skipped. Each other caption is laid out across the full width
      ' from its own top.
      If m_WelnorelText(i) <> "" Then
        Dim r As Rectangle = New Rectangle(0, m_WelnorelTextTop(i), Me.ClientSize.Width, Me.ClientSize.Height)
        ' A nonzero shadow offset first draws the text in the back color, shifted by that offset,
        ' so the foreground text drawn next lands on top of it.
        If m_WelnorelDropshadowPosition(i).X <> 0 OrElse m_WelnorelDropshadowPosition(i).Y <> 0 Then
          Dim r2 As Rectangle = New Rectangle(r.X + m_WelnorelDropshadowPosition(i).X, _
                                               r.Y + m_WelnorelDropshadowPosition(i).Y, _
                                               r.Width + m_WelnorelDropshadowPosition(i).X, _
                                               r.Height + m_WelnorelDropshadowPosition(i).Y)
          DrawText(g, r2, m_WelnorelText(i), m_WelnorelBackColor(i), m_WelnorelFont(i), cGraphics.TEXTALIGNX.CENTER, TEXTALIGNY.TOP)
        End If
        DrawText(g, r, m_WelnorelText(i), m_WelnorelForeColor(i), m_WelnorelFont(i), cGraphics.TEXTALIGNX.CENTER, TEXTALIGNY.TOP)
      End If
    Next
  End Sub
End Class
