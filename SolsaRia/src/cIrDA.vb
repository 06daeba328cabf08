Imports Microsoft.VisualBasic
Imports System
Imports System.Threading
Imports System.Net.Sockets
Imports System.Text
Imports System.Collections
Imports System.Windows.Forms

''' <summary>
''' Sends and receives text commands over IrDA sockets. Each message is a 4-byte length followed by
''' the UTF-8 text.
''' </summary>
Public Class cIrDA
  Private m_irClient As IrDAClient = Nothing
  Private m_bReceiverActive As Boolean
  Private m_th As Thread = Nothing
  Private m_sConnect As String = ""
  Private m_bIsSynced As Boolean = False
  Private m_irListen As IrDAListener

  Public Sub New()

  End Sub

  Public Sub Init()
    m_irClient = New System.Net.Sockets.IrDAClient
    m_bReceiverActive = False
  End Sub

  Public ReadOnly Property AvailableList() As System.Collections.ArrayList
    Get
      ' Asks for at most two devices, and returns Nothing rather than an empty list when none
      ' answer.
      Dim deviceinfo() As IrDADeviceInfo = m_irClient.DiscoverDevices(2)
      If deviceinfo.Length = 0 Then 'No device detected
        Return Nothing
      End If

      Dim iIrDADeviceId As Integer
      Dim aList As ArrayList = New System.Collections.ArrayList

      Dim di As IrDADeviceInfo
      For Each di In deviceinfo
        ' The ID is the first four bytes of DeviceID, read as Int32 in BitConverter byte order.
        iIrDADeviceId = BitConverter.ToInt32(di.DeviceID, 0)
        Dim st As String = iIrDADeviceId.ToString & ": " & di.DeviceName & " " _
                           & CStr(di.CharacterSet) & " " _
                           & CStr(di.Hints)
        aList.Add(st)
      Next

      Return aList
    End Get
  End Property

  ''' <summary>
  ''' Reports connect and write errors, and commands over 4096 encoded bytes, as "Failed" instead of
  ''' raising them, and returns "OK" otherwise.
  ''' </summary>
  Public Function SendCommand(ByVal sCommand As String, ByVal sConnect As String) As String
    If m_irClient Is Nothing Then
      m_irClient = New IrDAClient
    End If

    Try
      m_irClient.Connect(sConnect)
    Catch ex As SocketException
      Return "Failed"
    End Try

    Dim strm As IO.Stream
    Try
      strm = m_irClient.GetStream
    Catch ex As Exception
      Return "Failed"
    End Try

    ' Each command has a connection of its own: the stream and client are closed after it, and a
    ' new client waits for the next command.
    Try
      Dim iLen As Int32 = Encoding.UTF8.GetByteCount(sCommand)
      ' The receiver takes at most 4096 encoded bytes, so a longer command fails here.
      If iLen > 4096 OrElse Not SendDWord(strm, iLen) Then Return "Failed"

      ' A Dim bound of 4096 gives 4097 bytes: up to 4096 encoded bytes plus the zero written after
      ' them.
      Dim b(4096) As Byte
      Dim enc As UTF8Encoding = New UTF8Encoding
      enc.GetBytes(sCommand, 0, Len(sCommand), b, 0)
      ' The trailing zero is sent but is not counted in the length prefix, and the receiver reads
      ' only the prefixed count.
      b(iLen) = 0

      Try
        strm.Write(b, 0, iLen + 1)
      Catch ex As SocketException
        Return "Failed"
      Catch ex As IO.IOException
        Return "Failed"
      End Try
    Finally
      strm.Close()
      m_irClient.Close()
      m_irClient = New IrDAClient
    End Try

    Return "OK"
  End Function
  Public ReadOnly Property IsSynced() As Boolean
    Get
      Return m_bIsSynced
    End Get
  End Property

  ''' <summary>
  ''' Aborts any earlier receiver thread before starting a new one. IsSynced stays False until a
  ''' command arrives.
  ''' </summary>
  Public Sub StartReceiverThread(ByVal sConnect As String)
    If Not (m_th Is Nothing) Then
      m_th.Abort()
    End If

    m_sConnect = sConnect
    m_bIsSynced = False
    Dim tsp As ThreadStart = New ThreadStart(AddressOf ReceiverThread)
    m_th = New System.Threading.Thread(tsp)
    m_th.Start()
  End Sub

  Private Sub ReceiverThread()
    ' Stops any previous listener before a new one is created on the service name.
    If Not m_irListen Is Nothing Then
      m_irListen.Stop()
    End If
    m_irListen = New IrDAListener(m_sConnect)
    Try
      m_irListen.Start()
    Catch ex As Exception
      Return
    End Try

    m_bReceiverActive = True

    ' Nothing in this class sets m_bReceiverActive back to False, so the loop ends only when the
    ' thread is aborted.
    While m_bReceiverActive
      Application.DoEvents()

      If m_irListen.Pending Then
        Dim irclient As IrDAClient
        Dim strm As IO.Stream
        Try
          irclient = m_irListen.AcceptIrDAClient
          strm = irclient.GetStream()
        Catch ex As SocketException
          GoTo NextLoop
        End Try

        Dim lenCommand As Integer = 0
        If Not RecvDWord(strm, lenCommand) Then
          strm.Close()
        Else
          Dim b(4096) As Byte
          ' Rejects a negative or oversized length before using it as the read count.
          If lenCommand < 0 OrElse lenCommand > b.Length Then
            strm.Close()
            GoTo NextLoop
          End If
          Dim iRead As Integer = 0
          Try
            iRead = ReadAll(strm, b, lenCommand)
          Catch ex As SocketException
            strm.Close()
            GoTo NextLoop
          Catch ex As IO.IOException
            strm.Close()
            GoTo NextLoop
          End Try
          strm.Close()
          ' A connection that closed before the whole command came shows nothing.
          If iRead < lenCommand Then GoTo NextLoop
          Dim enc As UTF8Encoding = New UTF8Encoding
          Dim ch() As Char
          ch = enc.GetChars(b, 0, lenCommand)
          Dim s As String = New String(ch)
          MsgBox(s)

          ' Becomes True once a command has been received and shown.
          m_bIsSynced = True
        End If
NextLoop:
      End If
    End While
  End Sub

  ''' <summary>
  ''' Reads the 4-byte length in BitConverter order, matching SendDWord, over as many reads as it
  ''' takes. On a socket or stream error, or a connection closed before the four bytes, it sets i
  ''' to 0 and returns False.
  ''' </summary>
  Private Function RecvDWord(ByVal s As IO.Stream, ByRef i As Integer) As Boolean
    Dim b(4) As Byte
    Dim iRead As Integer = 0
    Try
      iRead = ReadAll(s, b, 4)
    Catch ex As SocketException
      i = 0
      Return False
    Catch ex As IO.IOException
      i = 0
      Return False
    End Try
    If iRead < 4 Then
      i = 0
      Return False
    End If
    i = BitConverter.ToInt32(b, 0)
    Return True
  End Function

  ''' <summary>
  ''' A message can arrive over several reads: reads until iCount bytes are in or the connection
  ''' closes, and returns the number read.
  ''' </summary>
  Private Function ReadAll(ByVal s As IO.Stream, ByVal b() As Byte, ByVal iCount As Integer) As Integer
    Dim iRead As Integer = 0
    Do While iRead < iCount
      Dim n As Integer = s.Read(b, iRead, iCount - iRead)
      If n = 0 Then Exit Do
      iRead += n
    Loop
    Return iRead
  End Function

  Private Function SendDWord(ByVal s As IO.Stream, ByVal i As Integer) As Boolean
    Dim b() As Byte = BitConverter.GetBytes(i)
    Try
      s.Write(b, 0, 4)
    Catch ex As SocketException
      Return False
    Catch ex As IO.IOException
      Return False
    End Try
    Return True
  End Function

End Class
