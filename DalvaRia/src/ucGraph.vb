' A user control that draws a bar chart, one bar per value passed to SetData, with a 1-based
' number at the foot of each bar. SetData stores the values and widens the Y range, and the Paint
' handler scales the bars to the control's bounds. Bars take their colour from a parallel array,
' or one default colour.
Imports SolsaRia

Public Class ucGraph

    Private m_YMin As Double = 0
    Private m_YMax As Double = 0
    Private m_XMin As Double = 0
    Private m_XMax As Double = 0
    Private m_DataY() As Double
    Private m_DataColors() As Drawing.Color
    Private m_DataColor As Drawing.Color = Drawing.Color.Blue
    Private m_BarFont As Font = New Font("Tahoma", 8, FontStyle.Regular)
    Private m_XCenter As Double = 0
    Private m_ShowCenter As Boolean = False
    Private m_CenterColor As Color = Color.Gray

    Public Property ShowCenter() As Boolean
        Get
            Return m_ShowCenter
        End Get
        Set(ByVal Value As Boolean)
            m_ShowCenter = Value
        End Set
    End Property

    Public Property XCenter() As Double
        Get
            Return m_XCenter
        End Get
        Set(ByVal Value As Double)
            m_XCenter = Value
        End Set
    End Property

    Public Property YMin() As Double
        Get
            Return m_YMin
        End Get
        Set(ByVal Value As Double)
            m_YMin = Value
        End Set
    End Property

    Public Property YMax() As Double
        Get
            Return m_YMax
        End Get
        Set(ByVal Value As Double)
            m_YMax = Value
        End Set
    End Property

    Public Property XMin() As Double
        Get
            Return m_XMin
        End Get
        Set(ByVal Value As Double)
            m_XMin = Value
        End Set
    End Property

    Public Property XMax() As Double
        Get
            Return m_XMax
        End Get
        Set(ByVal Value As Double)
            m_XMax = Value
        End Set
    End Property


    ''' <summary>
    ''' XMax becomes the bar count. YMax and YMin start at 0 and only widen, so after an earlier
    ''' call with larger values the bars stay scaled to that older maximum. DataColors, when given,
    ''' needs at least as many entries as DataY.
    ''' </summary>
    Public Function SetData(ByVal DataY() As Double, Optional ByVal DataColors() As System.Drawing.Color = Nothing) As Boolean
        m_DataY = DataY
        m_DataColors = DataColors

        m_XMin = 0
        m_XMax = DataY.Length

        Dim Y As Double
        For Each Y In DataY
            If Y > m_YMax Then
                m_YMax = Y
            End If
            If Y < m_YMin Then
                m_YMin = Y
            End If
        Next
        ' A graph already on the screen draws the new bars.
        Me.Invalidate()
        Return True
    End Function

    Private Sub ucGraph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyClass.Paint
        ' Without data, or with no value above 0, nothing is drawn. This also keeps the divisions
        ' below from using 0.
        If m_XMax = 0 Then Exit Sub
        If m_YMax = 0 Then Exit Sub

        Dim g As Drawing.Graphics = e.Graphics
        Dim rBar As Rectangle
        Dim iIndex As Integer
        Dim r As Rectangle = cGraphics.GetControlBounds(Me)

        ' Example: height 100 and YMax 50 give YRatio 2. A value of 20 puts the bar top at 100 -
        ' 40 = 60, so the bar is 40 px tall.
        Dim YRatio As Double = (r.Height / m_YMax)
        Dim X As Double = r.X
        ' Each bar gets an equal share of the width and is drawn one pixel narrower to leave a
        ' gap. For example, width 70 with 7 bars gives 10 px steps and 9 px bars.
        Dim XRatio As Double = (r.width / m_XMax)

        iIndex = 0
        Dim Y As Double
        If m_ShowCenter Then
            ' The line sits at half the height, whatever the data range is.
            Dim YCenter As Double = r.Height / 2
            cGraphics.DrawLine(g, r.X, YCenter, r.Right, YCenter, m_CenterColor)
        End If
        Dim YActual As Double
        For Each Y In m_DataY
            YActual = (r.Height - (Y * YRatio))
            rBar = New Rectangle(X, YActual, XRatio - 1, r.height - YActual)
            If m_DataColors Is Nothing Then
                cGraphics.DrawBoxFilled(g, rBar, m_DataColor)
            Else
                cGraphics.DrawBoxFilled(g, rBar, m_DataColors(iIndex))
            End If
            'Put the Number under the bar
            cGraphics.DrawText(g, rBar, Format(iIndex + 1, ""), Color.Black, m_BarFont, cGraphics.TEXTALIGNX.CENTER, cGraphics.TEXTALIGNY.BOTTOM)
            X += XRatio
            iIndex += 1
        Next
    End Sub

End Class
