Imports SolsaRia

''' <summary>
''' A short caller of the SolsaRia library: its progress bars, sleep timer, captioned text box,
''' dialogs, a TCP message to itself over 127.0.0.1 and an IrDA command to its own receiver.
''' </summary>
Public Class Example
    Inherits Form

    ''' <summary>
    ''' Both WithEvents fields are wired by the Handles clauses below: a received TCP message and a
    ''' sleep request only write a line to the log.
    ''' </summary>
    Private WithEvents m_TCP As New cTCPMessaging
    Private WithEvents m_Sleep As New cSleepProgressBar
    ''' <summary>
    ''' Kept for the form's lifetime as the receiver started at the end of New; each send uses a
    ''' separate cIrDA made in SendMessages.
    ''' </summary>
    Private m_IrDAReceiver As New cIrDA
    Private m_Log As New Label With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' The receiver listens under this name and SendCommand sends to it, so an IrDA command from
    ''' this form reaches this same program.
    ''' </summary>
    Private Const SERVICE As String = "SolsaRiaExample"

    Public Shared Sub Main()
        Application.Run(New Example)
    End Sub

    Public Sub New()
        Text = "SolsaRia Example"
        ClientSize = New Size(240, 400)
        Dim y As Integer = 0
        ' One bar for each BARTYPE value, stacked downwards 20 pixels apart, each 18 pixels high.
        For Each bt As cProgressBar.BARTYPE In [Enum].GetValues(GetType(cProgressBar.BARTYPE))
            Dim pb As New cProgressBar With {.Bounds = New Rectangle(0, y, 240, 18), .Type = bt}
            Controls.Add(pb)
            Select Case bt
                Case cProgressBar.BARTYPE.FIXEDTEXT
                    pb.Text = "Step 3 of 6"
                    pb.Value = 3
                    pb.Maximum = 6
                Case cProgressBar.BARTYPE.BATTERY
                    ' Reading the battery may throw on this machine, so the exception's type name
                    ' is logged instead of stopping the form.
                    Try
                        pb.UpdateInfo()
                    Catch ex As Exception
                        Log("Battery: " & ex.GetType().Name)
                    End Try
                Case Else
                    ' For the other types, 31 of 105: a DURATION bar shows this as "0:31/1:45",
                    ' the value and maximum counting seconds.
                    pb.Maximum = 105
                    pb.Value = 31
            End Select
            AddHandler pb.UserClick, Sub(pos As Integer) Log(bt.ToString & " clicked at " & pos)
            y += 20
        Next
        m_Sleep.Bounds = New Rectangle(0, y, 240, 18)
        Controls.Add(m_Sleep)
        ' 5 * 60 = 300 seconds, a time at which the sleep bar's background is yellow.
        m_Sleep.StartTimer(5 * 60)
        y += 20

        Dim tbc As New ucTextBoxCaption With {.Bounds = New Rectangle(0, y, 240, 37), .Caption = "Note"}
        Controls.Add(tbc)
        tbc.Text = "Typed into the caption box"
        y += 40

        Dim btnFolder As New Button With {.Text = "Folder...", .Bounds = New Rectangle(0, y, 78, 22)}
        AddHandler btnFolder.Click, AddressOf PickFolder
        Dim btnConnect As New Button With {.Text = "Connect...", .Bounds = New Rectangle(80, y, 78, 22)}
        AddHandler btnConnect.Click, Sub() Call New fConnecting().ShowDialog()
        Dim btnSend As New Button With {.Text = "Send", .Bounds = New Rectangle(160, y, 78, 22)}
        AddHandler btnSend.Click, AddressOf SendMessages
        Controls.AddRange({btnFolder, btnConnect, btnSend})
        y += 24

        ' The label was created docked to Fill; undocking it lets it take only the space under the
        ' buttons, 400 - y pixels high, down to the bottom of the 400-pixel client area.
        m_Log.Dock = DockStyle.None
        m_Log.Bounds = New Rectangle(0, y, 240, 400 - y)
        Controls.Add(m_Log)

        m_TCP.Init("127.0.0.1", 13001)
        m_IrDAReceiver.StartReceiverThread(SERVICE)
    End Sub

    Private Sub Log(ByVal s As String)
        m_Log.Text &= s & vbCrLf
    End Sub

    Private Sub PickFolder(ByVal sender As Object, ByVal e As EventArgs)
        Using f As New fFolderBrowser
            f.Init("Pick a folder", Environment.GetFolderPath(Environment.SpecialFolder.Personal))
            f.ShowDialog()
            Log("Folder: " & f.SelectedFolder)
        End Using
    End Sub

    Private Sub SendMessages(ByVal sender As Object, ByVal e As EventArgs)
        m_TCP.SendMessage("Hello over TCP", "127.0.0.1")
        Dim ir As New cIrDA
        ' AvailableList stays Nothing when no service is found, which the If below logs as "none".
        ir.Init()
        Log("IrDA devices: " & If(ir.AvailableList Is Nothing, "none", String.Join(", ", ir.AvailableList.ToArray())))
        ' SendCommand reports its outcome as the string "OK" or "Failed" rather than throwing.
        Log("IrDA send: " & ir.SendCommand("Hello over IrDA", SERVICE))
    End Sub

    Private Sub m_TCP_MessageReceived(ByVal sMsg As String) Handles m_TCP.MessageReceived
        Log("TCP received: " & sMsg)
    End Sub

    Private Sub m_Sleep_SleepRequest() Handles m_Sleep.SleepRequest
        Log("Sleep requested")
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        ' Environment.Exit ends the process at once, taking any thread the IrDA receiver started
        ' with it.
        m_TCP.Close()
        Environment.Exit(0)
    End Sub
End Class
