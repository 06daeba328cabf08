Imports System.Drawing.Graphics
Imports System.Drawing

Public Class cProgressBar
    Inherits System.Windows.Forms.PictureBox

    ''' <summary>
    ''' There is no way to know when an item has been clicked.
    ''' So events from mouse positions are raised.  This event
    ''' carries the mouse position that the click was received.
    ''' The Owner must figure out what to do with this.
    ''' Forward this request up the chain (the ProgressBar may
    ''' be a UserControl contained in a larger UserControl,
    ''' so the request may have to be forwarded several hierarchies).
    ''' </summary>
    ''' <param name="pos">The duration of the requested playlist item being clicked</param>
    Public Event UserClick(ByVal pos As Integer)


    Private m_BarType As BARTYPE = BARTYPE.DURATION
    Private m_Value As Integer = 50
    Private m_Max As Integer = 100

    ' This actually replaces PictureBox's "Text" property
    Private m_Text As String = ""

    Private m_FillColor As Color = System.Drawing.Color.Cyan

    ' Specifies the color for drawing the Text
    Private m_TextColor As Color = System.Drawing.Color.Black

    ' Specifies the Font used to draw Text
    Private m_Font As Font = New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)

    ' Specifies whether a border will be drawn (1 pixel of BackColor provided)
    Private m_Border As Boolean = True


    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' This actually replaces PictureBox's "Text" property
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return Me.m_Text
        End Get
        Set(ByVal Value As String)
            Me.m_Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the Font used to draw Text
    ''' </summary>
    Public Property TextFont() As Font
        Get
            Return Me.m_Font
        End Get
        Set(ByVal Value As Font)
            Me.m_Font = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies whether a border will be drawn (1 pixel of BackColor provided)
    ''' </summary>
    Public Property Border() As Boolean
        Get
            Return Me.m_Border
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Border = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the color for drawing the inner portion
    ''' </summary>
    Public Property FillColor() As Color
        Get
            Return Me.m_FillColor
        End Get
        Set(ByVal Value As Color)
            Me.m_FillColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the color for drawing the Text
    ''' </summary>
    Public Property TextColor() As Color
        Get
            Return Me.m_TextColor
        End Get
        Set(ByVal Value As Color)
            Me.m_TextColor = Value
        End Set
    End Property

    Public Enum BARTYPE
        FIXEDTEXT   ' Text is set by the program (i.e. "Step 3 of 6")
        PERCENT     ' VALUEPERCENTOFMAX (i.e. "31%")
        DURATION    ' VALUE/MAXIMUM (i.e. "0:31/1:45")
        BATTERY  'gets value of battery life
    End Enum

    Public Property Type() As BARTYPE
        Get
            Return Me.m_BarType
        End Get
        Set(ByVal Value As BARTYPE)
            Me.m_BarType = Value
            Select Case Me.m_BarType
                Case BARTYPE.BATTERY
                    Maximum = 100
            End Select
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return Me.m_Value
        End Get
        Set(ByVal Value As Integer)
            If (Me.m_Value <> Value) Then
                Me.m_Value = Value
                ' Update the value
                If (Me.m_BarType <> BARTYPE.FIXEDTEXT) Then Me.m_Text = ValueString
                ' Redraw it
                Me.Refresh()
            End If
        End Set
    End Property

    Public ReadOnly Property ValueString() As String
        Get
            Dim sString As String = ""
            Select Case Me.m_BarType
                Case BARTYPE.DURATION
                    sString = FormatAsTime(Me.m_Value) + "/" + FormatAsTime(Me.m_Max)

                Case BARTYPE.PERCENT, BARTYPE.BATTERY
                    If Me.m_Max > 0 Then
                        sString = Format(Me.m_Value * (100 / Me.m_Max), "#0") & "%"
                    End If

                Case Else
                    sString = Me.m_Value.ToString
            End Select
            Return sString
        End Get
    End Property

    Public Property Maximum() As Integer
        Get
            Return Me.m_Max
        End Get
        Set(ByVal Value As Integer)
            If (Me.m_Max <> Value) Then

                Me.m_Max = Value
                ' Update the value
                If (Me.m_BarType <> BARTYPE.FIXEDTEXT) Then Me.m_Text = ValueString
                ' Redraw it
                Me.Refresh()
            End If
        End Set
    End Property

    Public Sub UpdateInfo()
        Select Case m_BarType
            Case BARTYPE.BATTERY
                Dim iCurrentBatteryValue As Integer = cCoreDLL.GetBatteryPercent()
                If (Value <> iCurrentBatteryValue) Then
                    If (iCurrentBatteryValue < 25) Then
                        FillColor = System.Drawing.Color.Red
                        TextColor = System.Drawing.Color.Red
                    ElseIf (iCurrentBatteryValue < 50) Then
                        FillColor = System.Drawing.Color.Yellow
                        TextColor = System.Drawing.Color.Black
                    Else
                        FillColor = System.Drawing.Color.LightGreen
                        TextColor = System.Drawing.Color.Black
                    End If
                    Value = iCurrentBatteryValue
                End If
        End Select

    End Sub

    Public Shared Function FormatAsTime(ByVal iLengthSecs As Integer) As String
        Dim iSecs As Integer = iLengthSecs
        Dim iMins As Integer
        Dim iHrs As Integer
        iMins = CInt(Int(iSecs / 60))
        iSecs = iSecs Mod 60
        iHrs = CInt(Int(iMins / 60))
        iMins = iMins Mod 60
        ' Return: 0:00:00
        Dim sString As String
        If iHrs = 0 Then
            sString = iMins.ToString & ":" & Format(iSecs, "0#")
        Else
            sString = iHrs.ToString & ":" & Format(iMins, "0#") & ":" & Format(iSecs, "0#")
        End If
        Return sString
    End Function

    Private Sub cProgressBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' Determine where the point was in the bar
        Dim width As Double = (e.X * Me.m_Max)
        Dim pos As Integer = CInt(width / Me.ClientSize.Width)
        ' Raise the event
        RaiseEvent UserClick(pos)
    End Sub

    Private Sub cProgressBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As Graphics = e.Graphics
        Dim rClient As Rectangle = cGraphics.GetControlBounds(Me)

        ' Don't draw anything if there is no maximum value
        If Me.m_Max < 1 Then Return

        ' Adjust if there is no border
        If (Not Me.m_Border) Then
            rClient.X = rClient.X - 1
            rClient.Y = rClient.Y - 1
            rClient.Width = rClient.Width + 2
            rClient.Height = rClient.Height + 2
        End If

        ' Calculate fill area
        Dim fillWidth As Integer = CInt(rClient.Width * (Me.m_Value / Me.m_Max))
        Dim rClear As Rectangle = New Rectangle(fillWidth, rClient.Top, rClient.Width, rClient.Height)

        ' Finish the control erase
        Dim bClear As Brush = New SolidBrush(Me.BackColor)
        g.FillRectangle(bClear, rClear)
        bClear.Dispose()

        ' Draw the inner progress
        Dim rFill As Rectangle = New Rectangle(rClient.Left, rClient.Top, fillWidth, rClient.Height)
        Dim bFill As Brush = New SolidBrush(Me.m_FillColor)
        g.FillRectangle(bFill, rFill)
        bFill.Dispose()

        ' Draw the text
        Dim bText As Brush = New SolidBrush(Me.m_TextColor)
        ' Measure the text
        Dim sizeText As SizeF = g.MeasureString(Me.m_Text, Me.m_Font)
        Dim x, y As Single
        x = (rClient.Width - sizeText.Width) / 2
        y = (rClient.Height - sizeText.Height) / 2
        g.DrawString(Me.m_Text, Me.m_Font, bText, x, y)
        bText.Dispose()

        ' Finish the border draw
        If (Me.m_Border = True) Then
            cGraphics.DrawControlBorder(Me, g, Color.Black)
        End If

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' No need to call the base OnPaintBackground because it
        ' will just call PictureBox's OnPaintBackground which paints the
        ' entire background.  Since we'll paint everything ourselves, we
        ' don't need to waste time in this function.
    End Sub
End Class
