''' <summary>
''' The helpers only handle these two values; any other value falls through the Select Case and
''' returns the default result.
''' </summary>
Friend Enum HKEY
    HKLM = 1        ' HKEY_LOCAL_MACHINE
    HKCU = 2        ' HKEY_CURRENT_USER
End Enum

Module RegistryModule

    'Use this function to READ HKLM or HKCU registry keys
    Friend Function ReadRegistry(ByVal inHK As HKEY, ByVal inSubKey As String, ByVal inKey As String) As String
        ' Note:
        '   1. Registry windows created by 16-bit VB are stored in the Windows Registration Database
        '       e.g. HKEY_CLASSES_ROOT\VB.Form
        '           You must use the exact subkey specification in VB5 or later to read/write VB.Form keys.
        '           NO SUBTREE NEED BE SPECIFIED.
        '   2. Registry settings creates in 32-bit programs are stored in HKEY_CURRENT_USER (HKCU) Hive
        '       or in HKEY_LOCAL_MACHINE (HKLM) Hive.
        '       You may or may NOT specify HKCU or HKLM as subtree. Sometimes, the keys are interchanged.
        '
        Dim RegKey As Microsoft.Win32.RegistryKey
        ' Stays empty when the subkey is missing or inHK is neither HKCU nor HKLM. Callers cannot
        ' tell those cases from an empty stored value.
        Dim sRetVal As String = ""

        'Open Registry Window/Key for Reading
        Try
            'Note: the / may be omitted since the Replace function omit invalid 0 len string
            Select Case inHK
                Case HKEY.HKCU
                    ' Right(inSubKey, Len(inSubKey) - 1) keeps all but the first character, so
                    ' this branch runs only for a two-character subkey whose second character is a
                    ' slash or backslash, e.g. "A\". An empty or Nothing subkey gives a negative
                    ' length, which makes Right throw; that surfaces as the 1002 exception below.
                    If Right(inSubKey, Len(inSubKey) - 1) = "\" Or Right(inSubKey, Len(inSubKey) - 1) = "/" Then
                        ' Every "\" and "/" is stripped, so "A\" opens "A". Nested paths lose
                        ' their separators too.
                        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Replace(Replace(inSubKey, "\", ""), "/", ""), False)
                        ' Read Registry Key 
                        If Not RegKey Is Nothing Then
                            '  read the value of key
                            sRetVal = CStr(RegKey.GetValue(inKey))
                            ' Close the registry key
                            RegKey.Close()
                        End If
                    Else
                        ' Opened read-only. OpenSubKey returns Nothing for a missing subkey, which
                        ' leaves the result empty instead of raising an error.
                        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(inSubKey, False)
                        ' Read Registry Key 
                        If Not RegKey Is Nothing Then
                            '  read the value of key
                            sRetVal = CStr(RegKey.GetValue(inKey))
                            ' Close the registry key
                            RegKey.Close()
                        End If
                    End If
                Case HKEY.HKLM
                    If Right(inSubKey, Len(inSubKey) - 1) = "\" Or Right(inSubKey, Len(inSubKey) - 1) = "/" Then
                        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Replace(Replace(inSubKey, "\", ""), "/", ""), False)
                        ' Read Registry Key 
                        If Not RegKey Is Nothing Then
                            '  read the value of key
                            sRetVal = CStr(RegKey.GetValue(inKey))
                            ' Close the registry key
                            RegKey.Close()
                        End If
                    Else
                        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(inSubKey, False)
                        ' Read Registry Key 
                        If Not RegKey Is Nothing Then
                            '  read the value of key
                            sRetVal = CStr(RegKey.GetValue(inKey))
                            ' Close the registry key
                            RegKey.Close()
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' Every failure, including bad input caught by Right, is rethrown with code 1002. The
            ' original exception is kept as InnerException.
            Throw New Exception("Error code: 1002 " & vbCrLf &
                                 "Source: ReadRegistry" & vbCrLf, ex)
        End Try
        Return sRetVal
    End Function

    'Use this function to CHECK the EXISTENCE of HKLM or HKCU registry keys
    Friend Function CheckRegistry(ByVal inHK As HKEY, ByVal inSubKey As String, ByVal inKey As String) As Boolean
        Dim RegKey As Microsoft.Win32.RegistryKey
        ' Starts False, so a missing subkey or an inHK outside HKCU and HKLM returns False. Only
        ' the subkey is opened, so the result says nothing about inKey.
        Dim bRetVal As Boolean

        'Open Registry Window/Key for Reading
        Try
            'Note: the / may be omitted since the Replace function omit invalid 0 len string
            Select Case inHK
                Case HKEY.HKCU
                    If Right(inSubKey, Len(inSubKey) - 1) = "\" Or Right(inSubKey, Len(inSubKey) - 1) = "/" Then
                        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Replace(Replace(inSubKey, "\", ""), "/", ""), False)
                        If Not RegKey Is Nothing Then
                            bRetVal = True
                            ' Close the registry key
                            RegKey.Close()
                        End If
                    Else
                        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(inSubKey, False)
                        ' Read Registry Key 
                        If Not RegKey Is Nothing Then
                            bRetVal = True
                            ' Close the registry key
                            RegKey.Close()
                        End If
                    End If
                Case HKEY.HKLM
                    If Right(inSubKey, Len(inSubKey) - 1) = "\" Or Right(inSubKey, Len(inSubKey) - 1) = "/" Then
                        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Replace(Replace(inSubKey, "\", ""), "/", ""), False)
                        ' Read Registry Key 
                        If Not RegKey Is Nothing Then
                            bRetVal = True
                            ' Close the registry key
                            RegKey.Close()
                        End If
                    Else
                        RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(inSubKey, False)
                        ' Read Registry Key 
                        If Not RegKey Is Nothing Then
                            bRetVal = True
                            ' Close the registry key
                            RegKey.Close()
                        End If
                    End If
            End Select


        Catch ex As Exception
            ' The message text matches ReadRegistry's, so only the InnerException shows that the
            ' failure came from this function.
            Throw New Exception("Error code: 1002 " & vbCrLf &
                                 "Source: ReadRegistry" & vbCrLf, ex)
        End Try
        Return bRetVal

    End Function

    'Use this function to WRITE to LOCAL MACHINE or USER registry keys
    Friend Sub WriteRegistry(ByVal inHK As String, ByVal inSubKey As String, ByVal inKey As String, ByVal inValue As String)
        Dim RegKey As Microsoft.Win32.RegistryKey
        Try
            Select Case inHK
                Case HKEY.HKCU
                    If Right(inSubKey, Len(inSubKey) - 1) = "\" Or Right(inSubKey, Len(inSubKey) - 1) = "/" Then
                        ' Does the sub-key exist?
                        If Microsoft.Win32.Registry.CurrentUser.GetValue((inSubKey + inKey)) = Nothing Then
                            ' If inSubkey does not exist, then create it
                            RegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(inSubKey)
                            RegKey.SetValue(inKey, inValue)
                            RegKey.Close()
                        End If
                    Else
                        '  set value of inKey
                        If Microsoft.Win32.Registry.CurrentUser.GetValue((inSubKey + "\" + inKey)) = Nothing Then
                            ' CreateSubKey opens the subkey for writing when it already exists and
                            ' creates it otherwise. Either way SetValue has a writable key.
                            RegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(inSubKey)
                            RegKey.SetValue(inKey, inValue)
                            RegKey.Close()
                        End If
                    End If
                Case HKEY.HKLM
                    If Right(inSubKey, Len(inSubKey) - 1) = "\" Or Right(inSubKey, Len(inSubKey) - 1) = "/" Then
                        ' Does the sub-key exist?
                        If Microsoft.Win32.Registry.CurrentUser.GetValue((inSubKey + inKey)) = Nothing Then
                            ' If inSubkey does not exist, then create it
                            RegKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(inSubKey)
                            RegKey.SetValue(inKey, inValue)
                            RegKey.Close()
                        End If
                    Else
                        '  set value of inKey
                        If Microsoft.Win32.Registry.CurrentUser.GetValue((inSubKey + "\" + inKey)) = Nothing Then
                            ' Creating or writing keys under HKEY_LOCAL_MACHINE usually needs
                            ' administrative rights. Without them CreateSubKey throws, and the
                            ' error is wrapped with code 1002 below.
                            RegKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(inSubKey)
                            RegKey.SetValue(inKey, inValue)
                            RegKey.Close()
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Write failures use the same code 1002 as read failures.
            Throw New Exception("Error code: 1002" & vbCrLf &
                                 "Source: WriteRegistry" & vbCrLf, ex)
        End Try
    End Sub

End Module
