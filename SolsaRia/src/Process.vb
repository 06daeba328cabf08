' Wraps the device's process and window functions. GetProcesses takes a toolhelp snapshot, walks
' its entries with Process32First and Process32Next over one reused byte buffer, and turns each
' entry's id and name into a Process object. FindProcess and GetProcessNames are built on that
' list. Each instance keeps only the id and name captured at snapshot time, so Kill opens a fresh
' handle by id and records any failure code for LastError on that instance. CloseWindow works on
' its own, by window title: it sends WM_CLOSE and then polls until the window is gone.
Imports System.Runtime.InteropServices

Public Class Process
    ''' <summary>
    ''' Flag passed to CreateToolhelp32Snapshot so that the snapshot lists processes.
    ''' </summary>
    Public Const TH32CS_SNAPPROCESS As Integer = 2
    Public Const INVALID_HANDLE_VALUE As Integer = -1

    ''' <summary>
    ''' Id taken from the snapshot entry; it is stored as IntPtr and converted back with ToInt32
    ''' when Kill opens the process.
    ''' </summary>
    Private processid As IntPtr
    Private processname As String
    ''' <summary>
    ''' Holds the code from the last failed Kill on this instance; it stays 0 until a failure, and a
    ''' later success does not reset it.
    ''' </summary>
    Dim nLastErrorCode As Integer = 0

    '/// PInvoke signatures

    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="CloseHandle", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function CloseHandle(ByVal Handle As IntPtr) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="OpenProcess", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function OpenProcess(ByVal flags As Integer, ByVal fInherit As Boolean, ByVal pID As Integer) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="TerminateProcess", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function TerminateProcess(ByVal hProcess As IntPtr, ByVal exitCode As Integer) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="GetLastError", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function GetLastError() As Integer
    End Function

    ''' <summary>
    ''' Both enumeration calls fill the caller's byte array in place; GetProcesses keeps looping
    ''' only while they return 1.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("toolhelp.dll", EntryPoint:="Process32First", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function Process32First(ByVal handle As IntPtr, ByVal pe As Byte()) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("toolhelp.dll", EntryPoint:="Process32Next", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function Process32Next(ByVal handle As IntPtr, ByVal pe As Byte()) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("toolhelp.dll", EntryPoint:="CreateToolhelp32Snapshot", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function CreateToolhelp32Snapshot(ByVal flags As Integer, ByVal processid As Integer) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("toolhelp.dll", EntryPoint:="CloseToolhelp32Snapshot", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function CloseToolhelp32Snapshot(ByVal handle As IntPtr) As Integer
    End Function

    <DllImport("coredll.dll", SetLastError:=True)> _
    Private Shared Function FindWindow(ByVal classname As IntPtr, ByVal name As String) As IntPtr
    End Function

    <DllImport("coredll.dll", SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal message As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' WM_CLOSE asks a window to close; PROCESS_TERMINATE is the access right OpenProcess must
    ''' grant before TerminateProcess can be used.
    ''' </summary>
    Const WM_CLOSE As Integer = 16
    Const PROCESS_TERMINATE As Integer = 1

    '/// Private constructor used internally while building list of running processes
    Private Sub New(ByVal id As IntPtr, ByVal procname As String)
        processid = id
        processname = procname
    End Sub

    ''' Find a process, given its name; returns NULL if not running
    Public Shared Function FindProcess(ByVal exeName As String) As Process
        Dim p As Process
        Try
            Dim procs As Process() = GetProcesses()
            Dim i As Integer = 0
            For i = 0 To procs.Length - 1
                p = procs(i)
                ' Both sides are lowercased, so "Notes.EXE" matches "notes.exe"; the first match
                ' in snapshot order is returned, so with duplicate names later ones are never
                ' found.
                If p.processname.ToLower() = exeName.ToLower() Then
                    Return p
                End If
            Next i
            Return Nothing 'Not found
        Catch ex As Exception
            Return Nothing
        End Try

    End Function 'FindProcess

    Public Shared Function CloseWindow(ByVal topFormName As String) As Boolean
        If topFormName Is Nothing Then
            Return False
        End If
        ' A zero class pointer makes FindWindow match on the title alone.
        Dim formHandle As System.IntPtr = Process.FindWindow(IntPtr.Zero, topFormName)
        If formHandle.ToInt32 = 0 Then
            ' window might have been closed without the knowledge of
            ' this process (SIP having been closed with top form)
            Return True
        End If
        Process.SendMessage(formHandle, Process.WM_CLOSE, 0, 0)

        ' The loop makes up to 100 FindWindow lookups with no pause between them, so the wait is
        ' bounded by a count, not a time; True only if the last lookup found no window.
        Dim nTimeOut As Integer = 0
        While formHandle.ToInt32 <> 0 And nTimeOut < 100
            formHandle = Process.FindWindow(IntPtr.Zero, topFormName)
            nTimeOut = nTimeOut + 1
        End While
        Return formHandle.ToInt32 = 0
    End Function


    ''' Builds a list of processes currently running on the device
    Public Shared Function GetProcesses() As Process()
        Dim list As ArrayList = New ArrayList()

        Dim handle As IntPtr = Process.CreateToolhelp32Snapshot(Process.TH32CS_SNAPPROCESS, 0)
        ' Both 0 and INVALID_HANDLE_VALUE (-1) fail this test, so a failed snapshot throws below
        ' instead of returning an empty array.
        If handle.ToInt32 > 0 Then
            Try
                Dim p As cCoreDLLProcess = New cCoreDLLProcess()
                ' The byte form of a fresh cCoreDLLProcess seeds the buffer, and the same array
                ' goes to every enumeration call, which overwrites it.
                Dim bytes As Byte() = p.ToByteArray()
                Dim q As cCoreDLLProcess
                Dim ret As Integer = Process.Process32First(handle, bytes)
                Do While (ret = 1)
                    ' Each entry is copied into a new cCoreDLLProcess before the next call
                    ' overwrites the shared buffer.
                    q = New cCoreDLLProcess(bytes)
                    Dim processid As IntPtr = New IntPtr(q.PID)
                    Dim x As Process = New Process(processid, q.Name)
                    list.Add(x)
                    ret = Process.Process32Next(handle, bytes)
                Loop
            Catch ex As Exception
                ' Any failure surfaces as a plain Exception carrying the original message; Finally
                ' still closes the snapshot handle in both cases.
                Throw New Exception("Exception: " + ex.Message)
            Finally
                Process.CloseToolhelp32Snapshot(handle)
            End Try

            ' Passing the element type makes ToArray build a typed Process array to match the
            ' return type.
            Return list.ToArray(GetType(Process))
        End If
        Throw New Exception("Unable to create snapshot of running processes!")
    End Function

    Public Shared Function GetProcessNames() As String()
        Dim pp As Process() = GetProcesses()
        Dim list As New ArrayList()
        ' Names come out in snapshot order, through ToString.
        For i As Integer = 0 To pp.GetUpperBound(0)
            Dim s As String = pp(i).ToString()
            list.Add(s)
        Next i
        Return list.ToArray(GetType(String))
    End Function

    Public Overrides Function ToString() As String
        Return processname
    End Function

    Public ReadOnly Property LastError() As Integer
        Get
            Return nLastErrorCode
        End Get
    End Property


    ''' <summary>
    ''' Ends the process. On failure LastError holds the error code and False is returned.
    ''' </summary>
    Public Function Kill() As Boolean
        ' The handle is opened per call from the stored id, so an id that has since been reused or
        ' freed is what gets targeted.
        Dim hProcess As IntPtr = OpenProcess(PROCESS_TERMINATE, False, processid.ToInt32)
        If hProcess = IntPtr.Zero Then
            nLastErrorCode = GetLastError()
            Return False
        End If
        Dim bResult As Boolean = TerminateProcess(hProcess, 0)
        ' The error code changes only on failure; the handle is closed whether or not termination
        ' succeeded, and the exit code given is 0.
        If Not bResult Then nLastErrorCode = GetLastError()
        CloseHandle(hProcess)
        Return bResult
    End Function

    Public ReadOnly Property Name() As String
        Get
            Return Me.processname
        End Get
    End Property
End Class
