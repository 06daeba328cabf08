Option Explicit On

Imports Microsoft.Win32

''' <summary>
''' Reads and writes string and Boolean values in the current user's registry hive, putting the hive
''' name in front of each key path so Registry.GetValue and SetValue can find it. Each read falls
''' back to the caller's default.
''' </summary>
Public Class cRegistry

    Private Const userRoot As String = "HKEY_CURRENT_USER"

    ''' <summary>
    ''' Reads a value under HKEY_CURRENT_USER, or the default value if it is missing.
    ''' </summary>
    Public Shared Function GetSetting(ByVal sKey As String, ByVal sValueName As String, ByVal sDefValue As String) As String
        Dim fullKey As String = userRoot & "\" & sKey
        GetSetting = CStr(Registry.GetValue(fullKey, sValueName, sDefValue))
        ' GetValue returns Nothing, not the default, when the key itself is missing, so the
        ' default is applied here as well.
        If (GetSetting Is Nothing) Then GetSetting = sDefValue
    End Function
    Public Shared Function GetSetting(ByVal sKey As String, ByVal sValueName As String, ByVal sDefValue As Boolean) As String
        Dim fullKey As String = userRoot & "\" & sKey
        GetSetting = CStr(Registry.GetValue(fullKey, sValueName, sDefValue))
        ' The Boolean default comes back as the text "True" or "False".
        If (GetSetting Is Nothing) Then GetSetting = CStr(sDefValue)
    End Function

    Public Shared Sub SaveSetting(ByVal sKey As String, ByVal sValueName As String, ByVal sValue As String)
        Dim fullKey As String = userRoot & "\" & sKey
        Registry.SetValue(fullKey, sValueName, sValue)
    End Sub
    Public Shared Sub SaveSetting(ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Boolean)
        Dim fullKey As String = userRoot & "\" & sKey
        Registry.SetValue(fullKey, sValueName, sValue)
    End Sub
End Class
