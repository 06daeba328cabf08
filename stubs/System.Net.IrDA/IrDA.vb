' Stand-in for the Compact Framework's IrDA classes in System.Net.Sockets (System.Net.IrDA.dll), which
' need an infrared port. Each IrDA service name is carried over TCP on the loopback address 127.0.0.1,
' on a port derived from the name, so that a client and a listener with the same service name meet.
' Discovery lists the services listening in this process as the devices in range.

''' <summary>A device in range, as discovery reports it.</summary>
Public Class IrDADeviceInfo
    Public ReadOnly Property DeviceID As Byte()
    Public ReadOnly Property DeviceName As String
    Public ReadOnly Property CharacterSet As Integer = 0
    Public ReadOnly Property Hints As Integer = 0

    Friend Sub New(ByVal iID As Integer, ByVal sName As String)
        DeviceID = BitConverter.GetBytes(iID)
        DeviceName = sName
    End Sub
End Class

Public Class IrDAListener
    Friend Shared ReadOnly Listening As New List(Of String)
    Private ReadOnly m_sService As String
    Private ReadOnly m_Listener As TcpListener

    Public Sub New(ByVal sServiceName As String)
        m_sService = sServiceName
        m_Listener = New TcpListener(IPAddress.Loopback, PortOf(sServiceName))
    End Sub

    ''' <summary>The loopback port that stands for a service name: 20000 to 29999.</summary>
    Friend Shared Function PortOf(ByVal sServiceName As String) As Integer
        Dim iHash As Integer = 0
        For Each ch As Char In sServiceName
            iHash = (iHash * 31 + AscW(ch)) Mod 10000
        Next
        Return 20000 + iHash
    End Function

    Public Sub Start()
        m_Listener.Start()
        SyncLock Listening
            Listening.Add(m_sService)
        End SyncLock
    End Sub

    Public Sub [Stop]()
        m_Listener.Stop()
        SyncLock Listening
            Listening.Remove(m_sService)
        End SyncLock
    End Sub

    Public Function Pending() As Boolean
        Return m_Listener.Pending()
    End Function

    Public Function AcceptIrDAClient() As IrDAClient
        Return New IrDAClient(m_Listener.AcceptTcpClient())
    End Function
End Class

Public Class IrDAClient
    Private m_Client As TcpClient

    Public Sub New()
    End Sub

    Friend Sub New(ByVal client As TcpClient)
        m_Client = client
    End Sub

    ''' <summary>Throws SocketException when nothing listens under the service name.</summary>
    Public Sub Connect(ByVal sServiceName As String)
        If m_Client IsNot Nothing Then m_Client.Close()
        m_Client = New TcpClient()
        m_Client.Connect(IPAddress.Loopback, IrDAListener.PortOf(sServiceName))
    End Sub

    Public Function GetStream() As IO.Stream
        Return m_Client.GetStream()
    End Function

    Public Sub Close()
        If m_Client IsNot Nothing Then m_Client.Close()
    End Sub

    Public Function DiscoverDevices(ByVal iMaxDevices As Integer) As IrDADeviceInfo()
        Dim devices As New List(Of IrDADeviceInfo)
        SyncLock IrDAListener.Listening
            For Each sName As String In IrDAListener.Listening
                If devices.Count < iMaxDevices Then devices.Add(New IrDADeviceInfo(IrDAListener.PortOf(sName), sName))
            Next
        End SyncLock
        Return devices.ToArray()
    End Function
End Class
