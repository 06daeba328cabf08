' Static file helpers that report failure through their return value instead of throwing. Writes
' and appends return True only after the stream closes without error, and a failed read returns an
' empty string. AppFolder, GetAllFiles and GetFileDate have no Try, so their exceptions reach the
' caller.
Imports System.IO
Public Class cFileSystem
    Public Shared Function WriteAllText(ByVal sFile As String, ByVal sText As String) As Boolean
        Dim bSuccess As Boolean = False
        Try
            ' A failed write still closes the file.
            Using sw As StreamWriter = File.CreateText(sFile)
                sw.Write(sText)
            End Using
            bSuccess = True
        Catch ex As Exception

        End Try
        Return bSuccess
    End Function
    ''' <summary>
    ''' ControlChars.NewLine adds a carriage return and line feed after the text.
    ''' </summary>
    Public Shared Function AppendTextLine(ByVal sFile As String, ByVal sText As String) As Boolean
        Return AppendText(sFile, sText & ControlChars.NewLine)
    End Function
    Public Shared Function AppendText(ByVal sFile As String, ByVal sText As String) As Boolean
        Dim bSuccess As Boolean = False
        Try
            ' File.AppendText creates the file if it does not exist, so the first append works
            ' like a write.
            Using sw As StreamWriter = File.AppendText(sFile)
                sw.Write(sText)
            End Using
            bSuccess = True
        Catch ex As Exception

        End Try
        Return bSuccess
    End Function
    Public Shared Function ReadAllText(ByVal sFile As String) As String
        ' The function name acts as the return variable; it stays "" if opening or reading fails.
        ReadAllText = ""
        Try
            Dim sr As StreamReader = File.OpenText(sFile)
            ReadAllText = sr.ReadToEnd()
            sr.Close()
        Catch ex As Exception

        End Try
    End Function
    Public Shared ReadOnly Property AppFolder() As String
        Get
            ' The directory of the executing assembly's first module, which is the folder the
            ' application runs from.
            Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName)
        End Get
    End Property
    Public Shared Function GetAllFiles(ByVal sFolder As String, ByVal sPattern As String) As System.Collections.ArrayList
        Dim list As System.Collections.ArrayList = New System.Collections.ArrayList()
        ' GetFiles is not guarded, so a missing folder throws to the caller; no match gives an
        ' empty list.
        For Each sPath As String In Directory.GetFiles(sFolder, sPattern)
            list.Add(sPath)
        Next
        Return list
    End Function
    Public Shared Function GetFileDate(ByVal sFile As String) As DateTime
        Return File.GetLastWriteTime(sFile)
    End Function    'GetFileDate


End Class
