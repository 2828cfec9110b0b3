' Reads, checks and writes string values under the current-user or local-machine registry hives
' through the Microsoft.Win32 registry API. Each routine picks the hive from its first argument.
' It then opens the given path either as-is or with every slash and backslash removed, depending
' on a test on the path's text. Reads and existence checks open subkeys read-only and close them
' after use. Any exception raised along the way, including one from the path test on an empty
' path, is rethrown wrapped in a new exception with a fixed message.
Namespace A

Module RegistryHelper

    ''' <summary>
    ''' 读取注册表项
    ''' </summary>
    ''' <param name="regeditType">注册表根类型</param>
    ''' <param name="regPath">注册表路径</param>
    ''' <param name="keyName">键名</param>
    Friend Function ReadRegistryValue(ByVal regeditType As RegistryRootType, ByVal regPath As String, ByVal keyName As String) As String
        Dim key As Microsoft.Win32.RegistryKey '注册表键
        ' Stays an empty string when the subkey can't be opened or the root type matches neither
        ' case. When the subkey opens but lacks the named value, GetValue yields Nothing, and that
        ' becomes the result instead.
        Dim value As String = "" '读取的注册表键的值
        Try
            Select Case regeditType
                Case RegistryRootType.CurrentUser
                    ' Right keeps all but the first character, so this matches only two-character
                    ' paths ending in a separator. For example, "a\" has Len 2, Right(regPath, 1)
                    ' is "\", and the subkey opened is "a". For an empty path the length argument
                    ' is -1, so Right throws and the Catch below wraps it.
                    If Right(regPath, Len(regPath) - 1) = "\" Or Right(regPath, Len(regPath) - 1) = "/" Then
                        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Replace(Replace(regPath, "\", ""), "/", ""), False)
                        If key Is Nothing = False Then
                            value = Microsoft.Win32.Registry.CurrentUser.GetValue(keyName) '读取注册表键的值
                            key.Close()
                        End If
                    Else
                        ' Passing False requests read-only access, which is all a read needs.
                        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regPath, False)
                        If key Is Nothing = False Then
                            value = key.GetValue(keyName) '读取注册表键的值
                            key.Close()
                        End If
                    End If
                Case RegistryRootType.LocalMachine
                    If Right(regPath, Len(regPath) - 1) = "\" Or Right(regPath, Len(regPath) - 1) = "/" Then
                        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Replace(Replace(regPath, "\", ""), "/", ""), False)
                        If key Is Nothing = False Then
                            value = Microsoft.Win32.Registry.LocalMachine.GetValue(keyName) '读取注册表键的值
                            key.Close()
                        End If
                    Else
                        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(regPath, False)
                        If key Is Nothing = False Then
                            value = key.GetValue(keyName) '读取注册表键的值
                            key.Close()
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' The caught exception is kept as InnerException, so the underlying cause (missing
            ' permission, bad argument) stays visible to callers.
            Throw New Exception("读取注册表项失败。", ex)
        End Try

        Return value
    End Function

    ''' <summary>
    ''' 注册表项是否存在
    ''' </summary>
    ''' <param name="regeditType">注册表根类型</param>
    ''' <param name="regPath">注册表路径</param>
    Friend Function RegistryKeyExists(ByVal regeditType As RegistryRootType, ByVal regPath As String, ByVal keyName As String) As Boolean
        Dim key As Microsoft.Win32.RegistryKey
        Try
            ' The answer depends only on whether the subkey at regPath can be opened. When no
            ' branch returns True, including for an unmatched root type, the function ends without
            ' a Return and yields the Boolean default False.
            Select Case regeditType
                Case RegistryRootType.CurrentUser
                    If Right(regPath, Len(regPath) - 1) = "\" Or Right(regPath, Len(regPath) - 1) = "/" Then
                        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Replace(Replace(regPath, "\", ""), "/", ""), False)
                        If key Is Nothing = False Then
                            ' The handle is closed before returning True, so the check holds no
                            ' open key afterwards.
                            key.Close()
                            Return True
                        End If
                    Else
                        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regPath, False)
                        If key Is Nothing = False Then
                            key.Close()
                            Return True
                        End If
                    End If
                Case RegistryRootType.LocalMachine
                    If Right(regPath, Len(regPath) - 1) = "\" Or Right(regPath, Len(regPath) - 1) = "/" Then
                        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Replace(Replace(regPath, "\", ""), "/", ""), False)
                        If key Is Nothing = False Then
                            key.Close()
                            Return True
                        End If
                    Else
                        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(regPath, False)
                        If key Is Nothing = False Then
                            key.Close()
                            Return True
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' Same wrapping as in the read routine. A key that merely doesn't exist raises nothing
            ' here, because OpenSubKey returns Nothing for it.
            Throw New Exception("读取注册表项失败。", ex)
        End Try
    End Function

    ''' <summary>
    ''' 写入注册表项
    ''' </summary>
    ''' <param name="strRegeditType">注册表根类型</param>
    ''' <param name="regPath">注册表路径</param>
    ''' <param name="keyName">键名</param>
    ''' <param name="keyValue">键值</param>
    Friend Sub WriteRegistryValue(ByVal strRegeditType As String, ByVal regPath As String, ByVal keyName As String, ByVal keyValue As String)
        Dim key As Microsoft.Win32.RegistryKey
        Try
            ' strRegeditType is a string compared with numbers, so "2" selects the current user
            ' and "1" the local machine. Other numeric text writes nothing, and non-numeric text
            ' fails the conversion and is wrapped by the Catch.
            Select Case strRegeditType
                Case 2 '当前用户
                    If Right(regPath, Len(regPath) - 1) = "\" Or Right(regPath, Len(regPath) - 1) = "/" Then
                        ' A value is written only when this lookup on the hive root returns
                        ' Nothing. Otherwise the registry is left unchanged.
                        If Microsoft.Win32.Registry.CurrentUser.GetValue(regPath + keyName) = Nothing Then
                            key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(regPath)

                            key.SetValue(keyName, keyValue)
                        End If
                    Else
                        If Microsoft.Win32.Registry.CurrentUser.GetValue(regPath + "\" + keyName) = Nothing Then
                            ' CreateSubKey opens the subkey if it exists or creates it, returning
                            ' it writable, so SetValue can store keyValue as a string.
                            key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(regPath)

                            key.SetValue(keyName, keyValue)
                        End If
                    End If
                Case 1 '本机
                    If Right(regPath, Len(regPath) - 1) = "\" Or Right(regPath, Len(regPath) - 1) = "/" Then
                        If Microsoft.Win32.Registry.CurrentUser.GetValue(regPath + keyName) = Nothing Then
                            ' Same steps as the current-user branch, but the subkey is created or
                            ' opened under the local-machine hive, which normally needs elevated
                            ' rights.
                            key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(regPath)

                            key.SetValue(keyName, keyValue)
                        End If
                    Else
                        If Microsoft.Win32.Registry.CurrentUser.GetValue(regPath + "\" + keyName) = Nothing Then
                            key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(regPath)

                            key.SetValue(keyName, keyValue)
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Failures such as denied write access to the local-machine hive surface here with the
            ' original exception as InnerException.
            Throw New Exception("保存注册表项失败。", ex)
        End Try
    End Sub

End Module
End Namespace
