''' <summary>
''' One toolhelp process entry (PROCESSENTRY32) as Process32First and Process32Next fill it: 564
''' bytes, with its size at offset 0, the process ID at 8 and the Unicode exe name (260 characters)
''' at 36.
''' </summary>
Public Class cCoreDLLProcess
    Private Const SIZE As Integer = 564
    Private Const PID_OFFSET As Integer = 8
    Private Const NAME_OFFSET As Integer = 36
    Private Const MAX_PATH As Integer = 260

    Private m_PID As Integer
    Private m_Name As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal bytes As Byte())
        m_PID = BitConverter.ToInt32(bytes, PID_OFFSET)
        Dim sName As String = System.Text.Encoding.Unicode.GetString(bytes, NAME_OFFSET, MAX_PATH * 2)
        Dim iEnd As Integer = sName.IndexOf(ControlChars.NullChar)
        If iEnd >= 0 Then sName = sName.Substring(0, iEnd)
        m_Name = sName
    End Sub

    ''' <summary>
    ''' The native calls require dwSize to hold the structure's size before the first call.
    ''' </summary>
    Public Function ToByteArray() As Byte()
        Dim bytes(SIZE - 1) As Byte
        BitConverter.GetBytes(SIZE).CopyTo(bytes, 0)
        BitConverter.GetBytes(m_PID).CopyTo(bytes, PID_OFFSET)
        System.Text.Encoding.Unicode.GetBytes(m_Name).CopyTo(bytes, NAME_OFFSET)
        Return bytes
    End Function

    Public ReadOnly Property PID() As Integer
        Get
            Return m_PID
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return m_Name
        End Get
    End Property
End Class
