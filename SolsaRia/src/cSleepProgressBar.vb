''' <summary>
''' Counts a sleep timer down once a second and shows the remaining whole minutes on the inherited
''' bar, which the base class formats as a duration. StartTimer sets the seconds and enables the
''' timer. Each tick and each menu action refreshes the bar through UpdateBar, and SleepRequest is
''' raised once when the count reaches zero. The context menu adds 15 or 60 minutes and widens
''' Maximum when needed.
''' </summary>
Public Class cSleepProgressBar
    Inherits cProgressBar

    ' Raised when timer runs out
    Public Event SleepRequest()
    Private WithEvents m_Timer As New System.Windows.Forms.Timer
    Private m_SleepTimerTime As Integer = 0
    Private m_PleaseTurnPowerOff As Boolean = False

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu = Nothing
    Friend WithEvents mnuAdd15 As System.Windows.Forms.MenuItem = Nothing
    Friend WithEvents mnuAdd60 As System.Windows.Forms.MenuItem = Nothing

    Public Sub New()
        ' Set new context menu
        MyBase.New()
        ' Field initializers run after MyBase.New, so these fields are still Nothing here and are
        ' always created.
        If (Me.ContextMenu1 Is Nothing) Then
            Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        End If
        If (Me.mnuAdd15 Is Nothing) Then
            Me.mnuAdd15 = New System.Windows.Forms.MenuItem
        End If
        Me.mnuAdd15.Text = "Add 15 Minutes"
        Me.mnuAdd60 = New System.Windows.Forms.MenuItem
        Me.mnuAdd60.Text = "Add 60 Minutes"
        Me.ContextMenu1.MenuItems.Add(Me.mnuAdd15)
        Me.ContextMenu1.MenuItems.Add(Me.mnuAdd60)
        ' Attach context menu to bar
        Me.ContextMenu = Me.ContextMenu1

    End Sub

    Public Sub StartTimer(ByVal iSeconds As Integer)
        m_SleepTimerTime = iSeconds
        Me.Type = cProgressBar.BARTYPE.DURATION
        Me.TextColor = System.Drawing.Color.Black
        Me.FillColor = System.Drawing.Color.LightGreen
        Me.BackColor = System.Drawing.Color.White
        ' Maximum and Value are in minutes, rounded by CInt, so StartTimer(5400) gives 90, which
        ' FormatAsTime shows as "1:30/1:30".
        Me.Maximum = CInt(Me.m_SleepTimerTime / 60)
        Me.Value = CInt(Me.m_SleepTimerTime / 60)
        UpdateBar()
        m_Timer.Interval = 1000
        m_Timer.Enabled = True
    End Sub

    Public Sub StopTimer()
        m_Timer.Enabled = False
    End Sub

    Public ReadOnly Property IsActive() As Boolean
        Get
            Return Me.m_Timer.Enabled
        End Get
    End Property

    Public Property TimeRemaining() As Integer
        Get
            Return Me.m_SleepTimerTime
        End Get
        Set(ByVal Value As Integer)
            Me.m_SleepTimerTime = Value
            UpdateBar()
        End Set
    End Property

    Private Sub UpdateBar()
        Dim iTimeRemaining As Integer
        ' CInt rounds to the nearest minute, so 89 seconds shows 1 and 150 seconds shows 2.
        iTimeRemaining = CInt(Me.m_SleepTimerTime / 60)
        Me.Value = iTimeRemaining
        ' Two minutes or less turns the background light red, and five or less turns it yellow.
        If (Me.Value <= 2) Then
            Me.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        ElseIf (Me.Value <= 5) Then
            Me.BackColor = System.Drawing.Color.Yellow
        Else
            Me.BackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_Timer.Tick
        ' keep track of the time until it's time to fall synch again
        Me.m_SleepTimerTime -= 1
        ' At zero the timer stops before SleepRequest is raised, and the bar is not refreshed.
        If (Me.m_SleepTimerTime <= 0) Then
            StopTimer()
            RaiseEvent SleepRequest()
            Exit Sub
        End If
        UpdateBar()
    End Sub

    Private Sub cSleepProgressBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

    End Sub

    Private Sub mnuAdd15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd15.Click
        ' Raising Maximum first keeps the added minutes inside the bar: Value 20 with Maximum 30
        ' becomes Maximum 35.
        If (Me.Value + 15) > Me.Maximum Then Me.Maximum = Me.Value + 15
        Me.TimeRemaining += (15 * 60)
        UpdateBar()
    End Sub


    Private Sub mnuAdd60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd60.Click
        If (Me.Value + 60) > Me.Maximum Then Me.Maximum = Me.Value + 60
        Me.TimeRemaining += (60 * 60)
        UpdateBar()
    End Sub
End Class
