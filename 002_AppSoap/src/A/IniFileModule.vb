' Reads, writes and deletes single key values in an INI file through the Win32 Unicode
' profile-string functions, addressed by file, section and key name. Each routine is a standalone
' call with no shared state, so calls may come in any order.
Namespace A
Module IniFileModule
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, _
    ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer

    Function ReadString( _
          ByVal iniFileName As String, _
          ByVal sectionName As String, _
          ByVal keyName As String, _
          ByVal defaultValue As String) As String

        Dim L As Integer
        Dim buffer As String
        ' The buffer is 1024 characters and its length is passed as nSize, so the API copies at
        ' most 1023 characters plus its terminating null.
        buffer = Space(1024)
        L = GetPrivateProfileString(sectionName, keyName, defaultValue, buffer, buffer.Length, iniFileName)
        ' L counts the characters copied, without the null; a missing key copies the default
        ' instead, so an empty default gives 0 and an empty result.
        If L > 0 Then
            ReadString = buffer.Substring(0, L)
        Else
            ReadString = ""
        End If
    End Function

    Sub WriteString( _
           ByVal iniFileName As String, _
           ByVal sectionName As String, _
           ByVal keyName As String, _
           ByVal value As String)

        Dim result As Integer

        result = WritePrivateProfileString(sectionName, _
            keyName, _
            value, _
            iniFileName)

    End Sub

    Sub ClearString( _
           ByVal iniFileName As String, _
           ByVal sectionName As String, _
           ByVal keyName As String, _
           ByVal value As String)

        Dim nullValue As String = Nothing
        Dim result As Integer

        ' Passing Nothing as the value makes the API delete the key from the section instead of
        ' writing an empty string.
        result = WritePrivateProfileString(sectionName, _
            keyName, _
            nullValue, _
            iniFileName)
    End Sub
End Module
End Namespace
