''' <summary>
''' Reads, writes and deletes keys in an INI file through the Windows private-profile functions in
''' kernel32, taking the file path, section and key on every call. INIWrite and INIDelete call the
''' same write function; the delete passes a null pointer in place of the value, which removes the
''' key.
''' </summary>
Module IniModule
    Private Declare Unicode Function WritePrivateProfileString _
    Lib "kernel32" Alias "WritePrivateProfileStringW" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer
    ' The same call with a null value, which deletes the key: Mono can't hand on a String that is Nothing.
    Private Declare Unicode Function WritePrivateProfileString _
    Lib "kernel32" Alias "WritePrivateProfileStringW" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As IntPtr, _
    ByVal lpFileName As String) As Integer
    Private Declare Unicode Function GetPrivateProfileString _
    Lib "kernel32" Alias "GetPrivateProfileStringW" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim RtnValue As Integer
        Dim sTemp As String
        ' A buffer of 1024 spaces receives the value. The returned count leaves out the
        ' terminating null, so trimming to it drops the padding. For example, a value of "abc"
        ' returns 3 and gives "abc".
        sTemp = Space(1024)
        RtnValue = GetPrivateProfileString(SectionName, KeyName, DefaultValue, sTemp, sTemp.Length, INIPath)
        ' A missing key gives back DefaultValue, so a count of zero comes only from an empty value
        ' or an empty default, and both return "".
        If RtnValue > 0 Then
            INIRead = sTemp.Substring(0, RtnValue)
        Else
            INIRead = ""
        End If
    End Function
    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal KeyValue As String)
        Try
            Dim RtnValue As Integer
            ' The API's result is never checked, so a failed write goes unreported; only an
            ' exception raised by the call reaches the message box.
            RtnValue = WritePrivateProfileString(SectionName, KeyName, KeyValue, INIPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub INIDelete(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal KeyValue As String)
        WritePrivateProfileString(SectionName, KeyName, IntPtr.Zero, INIPath)
    End Sub

End Module
