' Shows a label above three buttons that raise ButtonClick with index 0, 1 or 2 while the panel is
' in human mode. IsHuman shows or hides the buttons and resizes the panel. Visible reports
' visibility to listeners, but always reports False outside human mode.
Option Strict On
Option Explicit On

Public Class cTurnPanel

    Public Event ButtonClick(ByVal iBtn As Integer)
    Public Event VisibleChanged(ByVal bVisible As Boolean)

    Dim m_IsHuman As Boolean = False
    Public Sub New()
        InitializeComponent()
        Label1.BackColor = Color.FromArgb(224, 224, 128)
        ' m_IsHuman starts False, so this assignment gets past the setter's early return and
        ' actually shows the buttons and sizes the panel.
        IsHuman = True
    End Sub
    Public Property IsHuman() As Boolean
        Get
            Return m_IsHuman
        End Get
        Set(ByVal value As Boolean)
            Const bDEBUG As Boolean = True
            If m_IsHuman = value Then Return
            m_IsHuman = value
            btnA.Visible = m_IsHuman
            btnB.Visible = m_IsHuman
            btnC.Visible = m_IsHuman
            ' With bDEBUG fixed at True, Case Not bDEBUG matches False. A non-human panel is only
            ' as tall as the label; a human one adds all three button heights.
            Select Case m_IsHuman
                Case Not bDEBUG
                    Me.Height = Label1.Height
                Case bDEBUG
                    Me.Height = Label1.Height + btnA.Height + btnB.Height + btnC.Height
            End Select
        End Set
    End Property

    Private Sub btnA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnA.Click
        If m_IsHuman = False Then Return
        RaiseEvent ButtonClick(0)
    End Sub

    Private Sub btnB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnB.Click
        If m_IsHuman = False Then Return
        RaiseEvent ButtonClick(1)
    End Sub

    Private Sub btnC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnC.Click
        If m_IsHuman = False Then Return
        RaiseEvent ButtonClick(2)
    End Sub

    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
            If m_IsHuman = True Then
                RaiseEvent VisibleChanged(value)
            Else
                RaiseEvent VisibleChanged(False)
            End If
        End Set
    End Property

End Class
