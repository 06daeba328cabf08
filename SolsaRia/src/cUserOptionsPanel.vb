''' <summary>
''' Shows a titled list of editable options, each a child control whose Tag holds a cUserOption
''' record with its label, type, initial value and extra info. Add builds the control for an option
''' type and sets a layout flag. The next Paint then places every tagged control in the right half,
''' stacked one row at a time under the bold, centred title. On every paint, a boxed label is drawn
''' in the left half of each row. Values are read back by label through GetValueString, which the
''' Bool and Int getters parse. Focus handlers turn the soft input panel on while a text or numeric
''' field is focused.
''' </summary>
Public Class cUserOptionsPanel
    Inherits Panel

    Public Enum OptionType
        TEXT
        TEXTENUM
        NUMBER
        DURATION
        COLOR
        TRUEFALSE
    End Enum

    Public Class cUserOption
        Public Text As String
        Public opType As OptionType
        Public Value As Object
        Public Info As Object
        Public pControl As Control
        ''' <summary>
        ''' Add applies the same 0 to 1024 range itself when it is given no limits.
        ''' </summary>
        Private m_Limits() As Integer = {0, 1024}

        Public Sub New(ByVal _Text As String, ByVal _opType As OptionType, ByVal _Value As Object, ByVal _Info As Object)
            Text = _Text
            opType = _opType
            Value = _Value
            Info = _Info
        End Sub

        Public Property Limits() As Integer()
            Get
                Return m_Limits
            End Get
            Set(ByVal Value As Integer())
                m_Limits = Value
            End Set
        End Property
    End Class

    Private m_LineColor As Color = Color.Black
    Private m_TextColor As Color = Color.DarkBlue
    Private m_Font As Font = New Font("Tahoma", 8, FontStyle.Regular)
    ''' <summary>
    ''' The Windows CE soft keyboard is enabled while a text or numeric field has focus.
    ''' </summary>
    Private m_SIP As New Microsoft.WindowsCE.Forms.InputPanel
    ''' <summary>
    ''' Add sets this and Paint clears it, so controls are only repositioned on the first paint
    ''' after options are added.
    ''' </summary>
    Private m_RefreshCtrlPositions As Boolean = False
    ''' <summary>
    ''' When set, numeric fields are made 40 px high instead of 20.
    ''' </summary>
    Private m_IsVGA As Boolean = False

    Public Property IsVGA() As Boolean
        Get
            Return m_IsVGA
        End Get
        Set(ByVal Value As Boolean)
            m_IsVGA = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the value of the first child whose option label equals sText exactly. Every tagged
    ''' child must hold a cUserOption. Returns "" when no label matches, including COLOR options,
    ''' which get no control.
    ''' </summary>
    Public Function GetValueString(ByVal sText As String) As String
        For Each ctl As Control In Controls
            If ctl.Tag IsNot Nothing Then
                Dim uo As cUserOption = CType(ctl.Tag, cUserOption)
                If uo.Text = sText Then
                    Select Case uo.opType
                        Case OptionType.TEXT, OptionType.TEXTENUM, OptionType.TRUEFALSE
                            Return ctl.Text
                        Case OptionType.NUMBER, OptionType.DURATION
                            ' Val turns the Decimal into a Double, so a field showing 15 yields
                            ' "15".
                            Return Val(CType(ctl, NumericUpDown).Value).ToString
                    End Select
                End If
            End If
        Next
        Return ""
    End Function

    Public Function GetValueBool(ByVal sText As String) As Boolean
        ' Case-sensitive comparison; it works because TRUEFALSE combos hold exactly "False" and
        ' "True".
        Return GetValueString(sText) = "True"
    End Function

    Public Function GetValueInt(ByVal sText As String) As Integer
        ' Val of "" is 0, so an unknown label gives 0.
        Return Val(GetValueString(sText))
    End Function

    Public Sub Clear()
        Controls.Clear()
    End Sub

    ''' <summary>
    ''' Each call adds one tagged control for the option. _Limits only sets the numeric range and is
    ''' not stored in the tag.
    ''' </summary>
    Public Sub Add(ByVal _Text As String, ByVal _opType As OptionType, ByVal _Value As Object, ByVal _Info As Object, Optional ByVal _Limits() As Integer = Nothing)
        Select Case _opType
            ' No control is created for COLOR, so such an option is neither drawn nor readable.
            Case OptionType.COLOR
            Case OptionType.TEXT
                Dim txt As New TextBox
                txt.Font = m_Font
                Controls.Add(txt)
                txt.Tag = New cUserOption(_Text, _opType, _Value, _Info)
                ' _Value must not be Nothing here.
                txt.Text = _Value.ToString
                AddHandler txt.GotFocus, AddressOf HandleGotFocus
                AddHandler txt.LostFocus, AddressOf HandleLostFocus

            Case OptionType.TEXTENUM, OptionType.TRUEFALSE
                Dim cbx As New ComboBox
                cbx.Font = m_Font
                ' With DropDownList, assigning Text selects the item with matching text.
                cbx.DropDownStyle = ComboBoxStyle.DropDownList
                Dim sOptions() As String
                If _opType = OptionType.TRUEFALSE Then
                    cbx.Items.Add("False")
                    cbx.Items.Add("True")
                    ' CStr(CBool(...)) yields "True" or "False", matching the items, e.g. a value
                    ' of 1 selects "True".
                    cbx.Text = CStr(CBool(_Value))
                Else
                    ' Info holds the choices separated by "|", e.g. "Low|Mid|High" gives three
                    ' items.
                    sOptions = Split(CStr(_Info), "|")
                    For Each s As String In sOptions
                        cbx.Items.Add(s)
                    Next
                    cbx.Text = _Value.ToString
                End If
                Controls.Add(cbx)
                cbx.Tag = New cUserOption(_Text, _opType, _Value, _Info)

            Case OptionType.NUMBER, OptionType.DURATION
                Dim nud As New NumericUpDown
                If _Limits IsNot Nothing Then
                    ' The array needs at least two elements: minimum first, maximum second.
                    nud.Minimum = _Limits(0)
                    nud.Maximum = _Limits(1)
                Else
                    nud.Minimum = 0
                    nud.Maximum = 1024
                End If
                nud.Font = m_Font
                If m_IsVGA Then
                    nud.Height = 40
                Else
                    nud.Height = 20
                End If
                Controls.Add(nud)
                nud.Tag = New cUserOption(_Text, _opType, _Value, _Info)
                ' Clamp so the value assigned below lies within the range, e.g. 2000 with limits 0
                ' to 1024 becomes 1024.
                If _Value < nud.Minimum Then _Value = nud.Minimum
                If _Value > nud.Maximum Then _Value = nud.Maximum
                nud.Value = CType(_Value, Decimal)
                AddHandler nud.GotFocus, AddressOf HandleGotFocus
                AddHandler nud.LostFocus, AddressOf HandleLostFocus

        End Select
        ' Makes the next Paint lay out all controls again, including this new one.
        m_RefreshCtrlPositions = True
    End Sub

    Private Sub HandleGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        m_SIP.Enabled = True
    End Sub
    Private Sub HandleLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        m_SIP.Enabled = False
    End Sub

    ''' <summary>
    ''' Leaving the panel also hides the keyboard.
    ''' </summary>
    Private Sub cUserOptionsPanel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        m_SIP.Enabled = False
    End Sub

    Private Sub cUserOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As Graphics = e.Graphics
        Dim ctlRect As Rectangle = cGraphics.GetControlBounds(Me)
        Dim brush As Brush = New SolidBrush(m_TextColor)
        Dim boldFont As Font = New Font(m_Font.Name, m_Font.Size, FontStyle.Bold)

        ' Draw title
        Dim sz As SizeF = g.MeasureString(Text, boldFont)
        ' Centres the title, e.g. panel width 240 and text width 100 give x = 70.
        Dim x As Single = (ctlRect.Width - sz.Width) / 2
        Dim y As Single = 0
        g.DrawString(Text, boldFont, brush, x, y)
        y += sz.Height + 2

        ' Draw options
        Dim ctl As Control
        Dim Top As Integer
        Dim brect As Rectangle
        Dim uo As cUserOption
        For Each ctl In Controls
            If ctl.Tag IsNot Nothing Then
                uo = CType(ctl.Tag, cUserOption)
                ' Despite its name, Top holds the control's height, which sets this row's height.
                Top = ctl.Height
                If m_RefreshCtrlPositions Then
                    ' The control takes the right half, e.g. a 240 px panel gives Left 120 and
                    ' Width 120.
                    ctl.Left = ctlRect.Width / 2
                    ctl.Width = ctlRect.Width / 2
                    ctl.Top = CInt(y)
                End If
                brect = New Rectangle(0, CInt(y), ctlRect.Width / 2, Top - 1)
                cGraphics.DrawBoxAndText(g, brect, m_LineColor, uo.Text, m_Font, m_TextColor)
                ' Rows advance by height minus one, e.g. a 20 px field gives a 19 px row.
                y += Top - 1
            End If
        Next
        m_RefreshCtrlPositions = False
        ' The brush and bold font are created on each paint, so they are released here.
        brush.Dispose()
        boldFont.Dispose()
    End Sub

End Class
