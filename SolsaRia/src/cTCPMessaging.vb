Imports System.Net.Sockets
Imports System.Net

Public Class cTCPMessaging

    Private m_iPort As Integer = 13001

    Public Event MessageReceived(ByVal sMsg As String)

    Private WithEvents m_TcpListener As TcpListener = Nothing
    Private WithEvents m_TcpTimer As System.Windows.Forms.Timer = Nothing


    Public Sub Init(ByVal sMyIPAddress As String, ByVal iPort As Integer)
        Close()
        m_iPort = iPort
        Dim myIP As IPAddress = IPAddress.Parse(sMyIPAddress)
        m_TcpListener = New TcpListener(myIP, m_iPort)
        m_TcpListener.Start()

        If (m_TcpTimer Is Nothing) Then
            m_TcpTimer = New System.Windows.Forms.Timer
        End If
        m_TcpTimer.Interval = 1000
        m_TcpTimer.Enabled = True

    End Sub

    Public Sub Close()
        If (Me.m_TcpTimer IsNot Nothing) Then
            m_TcpTimer.Enabled = False
            m_TcpTimer.Dispose()
            m_TcpTimer = Nothing
        End If

        If (Me.m_TcpListener IsNot Nothing) Then
            Me.m_TcpListener.Stop()
        End If
        Me.m_TcpListener = Nothing
    End Sub

    Public Function SendMessage(ByVal sMsg As String, ByVal sIPAddress As String) As Boolean
        Dim bResult As Boolean = False
        Dim Client As TcpClient = Nothing

        ' Connect to the listening TCP Client:
        Try
            Dim toPC As IPAddress = IPAddress.Parse(sIPAddress)

            Client = New TcpClient
            Client.SendTimeout = 5
            Client.Connect(toPC.ToString, m_iPort)
            ' Translate the passed message into ASCII and store it as a Byte array.
            Dim data As [Byte]() = System.Text.Encoding.ASCII.GetBytes(sMsg)

            ' Get a client stream for reading and writing. 
            Dim Stream As NetworkStream = Client.GetStream()

            ' Send the message
            Stream.Write(data, 0, data.Length)
            Stream.Close()

            ' clean up
            Client.Close()
            bResult = True

        Catch e As ArgumentNullException
            MsgBox("ArgumentNullException: " + e.Message)
        Catch e As SocketException
            MsgBox("SocketException: " + e.Message + " " + sIPAddress)
        Catch e As FormatException
            MsgBox("FormatException: " + e.Message + " " + sIPAddress)
        Catch e As IO.IOException
            MsgBox("IOException: " + e.Message + " " + sIPAddress)
        Finally
            ' A failed connect or write leaves the client open: it is closed on every path.
            If Client IsNot Nothing Then Client.Close()
        End Try

        Return bResult
    End Function

    Private Sub m_TcpTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_TcpTimer.Tick
        ' execute this code once a second
        ' Do not call back again until function complete.
        m_TcpTimer.Enabled = False
        ' Do this:
        ListenerCheck()
        ' If close() was not called, then continue timer:
        If (m_TcpTimer IsNot Nothing) Then
            m_TcpTimer.Enabled = True
        End If
    End Sub

    Private Sub ListenerCheck()
        If (Not m_TcpListener.Pending) Then Return
        Dim Client As TcpClient = Nothing
        Try
            ' Client has been detected
            ' Must do a blocking read to grab all data. The sender closes the connection after
            ' its message; one that keeps it open would hold this read, on the UI thread, for ever,
            ' so a read waits at most 2 seconds and then fails.
            Client = m_TcpListener.AcceptTcpClient()
            Client.ReceiveTimeout = 2000
            Dim Data As [Byte]() = New [Byte](1024) {}
            Dim sData As [String] = ""

            ' Get a client stream for reading and writing.
            Dim Stream As NetworkStream = Client.GetStream()

            ' Loop to receive all the data sent by the client.
            Dim i As Integer = Stream.Read(Data, 0, Data.Length)
            While (i <> 0)
                ' Translate data bytes to a ASCII string.
                sData &= System.Text.Encoding.ASCII.GetString(Data, 0, i)
                i = Stream.Read(Data, 0, Data.Length)
            End While

            ' Clean up
            Client.Close()
            ' MESSAGE RECEIVED
            ' Raise event
            RaiseEvent MessageReceived(sData)
        Catch ex As Exception
            ' The message is lost: say so, as SendMessage does.
            MsgBox(ex.GetType().Name + ": " + ex.Message)
        Finally
            If Client IsNot Nothing Then Client.Close()
        End Try
    End Sub


    Public Shared Function GetMyIPAddress(Optional ByVal sIPStartMask As String = "") As String
        Dim localPCName As String = Dns.GetHostName()
        Dim ipe As IPHostEntry = System.Net.Dns.GetHostEntry(localPCName)
        Dim ipa() As IPAddress = ipe.AddressList
        For Each ip As IPAddress In ipa
            If (sIPStartMask = "") Or ip.ToString.StartsWith(sIPStartMask) Then
                Return ip.ToString
            End If
        Next
        Return ipa(0).ToString
    End Function

    Public Shared Function TestIPAddress(ByVal sIP As String) As Boolean
        Dim bResult As Boolean = True
        Try
            Dim ipAddress As IPAddress = IPAddress.Parse(sIP)
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function

    Public Shared Function GetPCIPAddress() As String
        ' The PC's address is a setting, so that it can point at any machine.
        Dim ipe As IPHostEntry = Dns.GetHostEntry(cRegistry.GetSetting("SolsaRia", "PCIPAddress", "192.168.0.100"))
        Return ipe.AddressList(0).ToString
    End Function
End Class
