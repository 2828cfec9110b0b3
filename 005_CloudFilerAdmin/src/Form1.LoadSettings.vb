' Loads the admin form's configuration from three sources: registry keys and an XML file that
' together yield a SQL Server connection string, and a Jet database file holding per-user options,
' integration types and system-wide settings. The registry lookup fills either the x86 or the x64
' deploy-folder field, and the path resolver picks whichever folder holds the config file. The
' connection-string reader then parses that XML, so the three steps depend on running in that
' order, and TestConnection uses the string they leave behind. The three Load routines each open
' their own Jet connection, copy rows into form controls and form-level variables, and show errors
' in a message box instead of throwing. LoadIntegrationType should run before LoadSystemSetting,
' because the saved integration can only be selected once the combo holds it.
Imports JetOleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '--- file server options ---

    '--- scm options -----
    '----------------------

    'constant

    Private Function GetMYOBAEConfiguration() As Boolean
        Dim sDeployFolder As String = ""
        Dim sConnectionString As String = ""
        Dim sConfigFilePath As String = ""
        Try
            ' Probes four registry locations in a fixed order and stops at the first one where the
            ' deploy-folder value exists. The two non-WOW keys fill the x64 field and the two WOW
            ' keys fill the x86 field, so one call sets at most one of them.
            If CheckRegistry(HKEY.HKLM, MYOBAE_HKLM_CENTRAL_KEY, MYOBAE_DEPLOYFOLDER_KEY) = True Then
                sDeployFolder = ReadRegistry(HKEY.HKLM, MYOBAE_HKLM_CENTRAL_KEY, MYOBAE_DEPLOYFOLDER_KEY)
                _sValnevikAECentralConfigx64 = sDeployFolder
            ElseIf CheckRegistry(HKEY.HKLM, MYOBAE_HKLM_VPM_KEY, MYOBAE_DEPLOYFOLDER_KEY) = True Then
                sDeployFolder = ReadRegistry(HKEY.HKLM, MYOBAE_HKLM_VPM_KEY, MYOBAE_DEPLOYFOLDER_KEY)
                _sValnevikAECentralConfigx64 = sDeployFolder
            ElseIf CheckRegistry(HKEY.HKLM, MYOBAE_HKLM_WOW_CENTRAL_KEY, MYOBAE_DEPLOYFOLDER_KEY) = True Then
                sDeployFolder = ReadRegistry(HKEY.HKLM, MYOBAE_HKLM_WOW_CENTRAL_KEY, MYOBAE_DEPLOYFOLDER_KEY)
                _sValnevikAECentralConfigx86 = sDeployFolder
            ElseIf CheckRegistry(HKEY.HKLM, MYOBAE_HKLM_WOW_VPM_KEY, MYOBAE_DEPLOYFOLDER_KEY) = True Then
                sDeployFolder = ReadRegistry(HKEY.HKLM, MYOBAE_HKLM_WOW_VPM_KEY, MYOBAE_DEPLOYFOLDER_KEY)
                _sValnevikAECentralConfigx86 = sDeployFolder
            End If
            ' The result comes from the fields, not from this call's lookup, so a folder stored by
            ' an earlier call still gives True even when no key is found now. An unset (Nothing)
            ' field compares equal to an empty string here, so it counts as empty.
            If _sValnevikAECentralConfigx86 <> "" Then
                Return True
            End If
            If _sValnevikAECentralConfigx64 <> "" Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function GetMYOBAEDataConnectionString() As String
        Dim sConnectionString As String = ""
        Dim sConfigFile As String = ""
        Try
            ' The folder is resolved only once. After a successful resolve, later calls reuse the
            ' cached path and skip the file-existence checks.
            If _sValnevikAECentralPath = "" Then
                GetValnevikAECentralPath()
            End If
            ' CheckDirectory ensures a trailing separator so the file name joins cleanly, e.g.
            ' C:\Deploy plus config.xml gives C:\Deploy\config.xml.
            sConfigFile = CheckDirectory(_sValnevikAECentralPath) & _sValnevikAECentralConfig
            ' When no folder was found the XML is not read, and the previously stored connection
            ' string, possibly Nothing, is returned.
            If _sValnevikAECentralPath <> "" Then
                'open the file
                Dim config As XmlDocument = New XmlDocument()
                config.Load(sConfigFile)
                ' Each /Params/ConnectionString node overwrites the stored value with its
                ' String_Value attribute. With several nodes the last one wins, with none the
                ' earlier value is kept, and a node lacking the attribute raises an exception that
                ' reaches the caller.
                Dim connList As XmlNodeList = config.SelectNodes("/Params/ConnectionString")
                For Each node As XmlNode In connList
                    sConnectionString = node.InnerText
                    _ValnevikAEConnectionString = node.Attributes.GetNamedItem("String_Value").Value
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try


        Return _ValnevikAEConnectionString
    End Function

    Private Function GetValnevikAECentralPath() As String
        Dim sConfigFilePath As String = ""
        Dim sTemp As String = ""
        Try
            'first check 32bit
            If _sValnevikAECentralConfigx86 IsNot Nothing Then
                sConfigFilePath = CheckDirectory(_sValnevikAECentralConfigx86) & _sValnevikAECentralConfig
                If File.Exists(sConfigFilePath) Then
                    ' Only a folder that actually contains the config file is cached. Otherwise
                    ' the field keeps whatever it held before.
                    _sValnevikAECentralPath = _sValnevikAECentralConfigx86
                    Exit Try
                End If

            'second check for 64bit
            ElseIf _sValnevikAECentralConfigx64 IsNot Nothing Then
                sTemp = CheckDirectory(_sValnevikAECentralConfigx64) & _sValnevikAECentralConfig
                If File.Exists(sTemp) Then
                    _sValnevikAECentralPath = _sValnevikAECentralConfigx64
                    Exit Try
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
        ' Returns the cached folder, which stays empty or Nothing when neither candidate holds the
        ' config file.
        Return _sValnevikAECentralPath
    End Function

    ''' <summary>
    ''' Appends the platform directory separator only when it is missing, so C:\Data becomes
    ''' C:\Data\ and C:\Data\ comes back unchanged. inPath must not be Nothing, since EndsWith is
    ''' called on it.
    ''' </summary>
    Private Function CheckDirectory(ByVal inPath As String) As String
        Dim sReturn As String = ""
        Dim sTemp As String = inPath
        If sTemp.EndsWith(Path.DirectorySeparatorChar) = False Then
            sReturn = inPath & Path.DirectorySeparatorChar
        Else
            sReturn = inPath
        End If
        Return sReturn
    End Function

    Private Function TestConnection() As Boolean
        ' Uses the connection string loaded from the XML config, so that loader must have run
        ' first.
        Dim connection As New SqlConnection(_ValnevikAEConnectionString)
        Dim bFlag As Boolean = False
        Try
            ' A failed Open throws and the exception goes to the caller, so in practice this
            ' returns True or throws. Finally closes the connection either way.
            connection.Open()
            If connection.State = ConnectionState.Open Then
                bFlag = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            connection.Close()
        End Try

        Return bFlag
    End Function

    Private Sub LoadGeneralSetting()
        ' Opens the Jet database file named by _sConfigDBFullpath. Each Load routine opens and
        ' closes its own connection like this.
        Dim dbConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _sConfigDBFullpath & "; Persist Security Info=False")
        Dim command As OleDbCommand = New OleDbCommand()

        Dim streader As OleDbDataReader
        Dim sHeader As String = ""
        Try
            dbConnection.Open()
            command.Connection = dbConnection
            ' The ? is a positional OLE DB parameter filled by the single parameter added next;
            ' its name plays no part in matching. A Nothing user name is sent as an empty string,
            ' which matches only rows stored with an empty WinUser.
            command.CommandText = "SELECT * FROM " & sUserTable & " WHERE [WinUser]=?"
            command.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
            streader = command.ExecuteReader
            Do While streader.Read
                sHeader = streader.Item("OptionHeader").ToString
                ' Headers match case-insensitively because LCase lowers them, and unknown headers
                ' are ignored. Both nimbus and portal fill the same portal path box, so when both
                ' rows exist the one read last wins, since this query has no ORDER BY.
                Select Case LCase(sHeader)
                    Case "mobiledevice"
                        txtMobileDevice.Text = streader.Item("OptionValue").ToString
                    Case "nimbus"
                        txtPortalPath.Text = streader.Item("OptionValue").ToString
                    Case "portal"
                        txtPortalPath.Text = streader.Item("OptionValue").ToString
                    Case "systemsettings"
                        txtSystemSettings.Text = streader.Item("OptionValue").ToString
                    Case "phonedevice"
                        txtSmartPhonePath.Text = streader.Item("OptionValue").ToString
                    Case "clientfolder"
                        txtDirectoryStrucPath.Text = streader.Item("OptionValue").ToString
                    Case "useclientlist"
                        ' Only the exact text 1 checks the box. Any other value, including 0,
                        ' True, or the empty text a null produces, leaves it unchecked.
                        If streader.Item("OptionValue").ToString = "1" Then
                            Me.CheckBoxUseWithClientList.CheckState = CheckState.Checked
                        Else
                            Me.CheckBoxUseWithClientList.CheckState = CheckState.Unchecked
                        End If
                    Case "alwaysusefolderlist"
                        If streader.Item("OptionValue").ToString = "1" Then
                            Me.CheckBoxAlwaysUseFolderList.CheckState = CheckState.Checked
                        Else
                            Me.CheckBoxAlwaysUseFolderList.CheckState = CheckState.Unchecked
                        End If
                End Select
            Loop
            ' The reader is closed only on the success path. The Finally block disposes the
            ' command and closes the connection, and a failure shows its message instead of
            ' propagating.
            streader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            command.Dispose()
            command = Nothing
            dbConnection.Close()
        End Try
    End Sub

    Private Sub LoadIntegrationType()
        Dim dbConnection As OleDbConnection = New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _sConfigDBFullpath & "; Persist Security Info=False")
        Dim command As OleDbCommand
        command = New OleDbCommand()
        Try
            dbConnection.Open()
            command.Connection = dbConnection
            command.CommandText = "SELECT IntegrationsType.InterType AS InterHeader FROM IntegrationsType "
            Dim streader As OleDbDataReader
            streader = command.ExecuteReader
            ' Rows are appended to the combo without clearing it first, so each call adds the
            ' table's entries again.
            Do While streader.Read
                cbxIntegrationType.Items.Add(streader.Item("InterHeader").ToString)
            Loop
            streader.Close()
            ' Makes sure five built-in integration types exist in the table. Contains compares
            ' strings exactly, so a row that differs only in case does not count and the name is
            ' inserted again. Newly inserted rows are not added to the combo in this call; they
            ' appear the next time the list is loaded.
            If cbxIntegrationType.Items.Contains("Directory Structure") = False Then
                command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('Directory Structure')", dbConnection)
                command.ExecuteNonQuery()
            End If
            If cbxIntegrationType.Items.Contains("VALNEVIK_DM") = False Then
                command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('VALNEVIK_DM')", dbConnection)
                command.ExecuteNonQuery()
            End If
            If cbxIntegrationType.Items.Contains("Interwoven") = False Then
                command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('Interwoven')", dbConnection)
                command.ExecuteNonQuery()
            End If
            If cbxIntegrationType.Items.Contains("HandiSoft") = False Then
                command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('HandiSoft')", dbConnection)
                command.ExecuteNonQuery()
            End If
            If cbxIntegrationType.Items.Contains("Topdocs") = False Then
                command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('Topdocs')", dbConnection)
                command.ExecuteNonQuery()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            command.Dispose()
            command = Nothing
            dbConnection.Close()
        End Try
    End Sub

    Private Sub LoadSystemSetting()
        Dim dbConnection As OleDbConnection = New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _sConfigDBFullpath & "; Persist Security Info=False")
        Dim command As OleDbCommand
        command = New OleDbCommand()
        Try
            dbConnection.Open()
            command.Connection = dbConnection
            ' Joins header rows to value rows on ID = headerId and sorts by header name. Besides
            ' serving the tableview check below, this order decides which duplicate wins:
            ' nimbusurl sorts before portalurl, so a portalurl value overwrites it in the URL box.
            command.CommandText = "SELECT " & headerTable & ".[value] AS cfHeader, " & _
                                                    valueTable & ".[value] AS cfValue " & _
                                                    "FROM " & headerTable & _
                                                    " INNER JOIN " & valueTable & " ON " & headerTable & ".[ID]=" & valueTable & ".[headerId]" & _
                                                    " ORDER BY " & headerTable & ".[value]"
            Dim streader As OleDbDataReader
            streader = command.ExecuteReader
            Do While streader.Read
                Select Case LCase(streader.Item("cfHeader").ToString)

                    Case "integrations"
                        ' SelectedItem can only pick an entry already in the list, so
                        ' LoadIntegrationType must fill this combo first; the dsn case below
                        ' likewise needs cbxDsnName filled.
                        cbxIntegrationType.SelectedItem = streader.Item("cfValue")
                    Case "alwaysshowfiles"
                        ' SwitchCheckBoxValue turns the stored text into the checkbox state. A
                        ' database null fails in CStr and ends the load through the Catch.
                        chkAlwaysShowFile.Checked = SwitchCheckBoxValue(CStr(streader.Item("cfValue")))
                    Case "overridenoprompt"
                        chkOverrideNoPrompt.Checked = SwitchCheckBoxValue(CStr(streader.Item("cfValue")))
                    Case "alwaysshowfamilygroup"
                        chkShowParentGroup.Checked = SwitchCheckBoxValue(CStr(streader.Item("cfValue")))
                    Case "defaultintegrationview"
                        cbIntegrationDefaultView.SelectedItem = streader.Item("cfValue").ToString
                    Case "defaultcloudview"
                        cbCloudDefaultView.SelectedItem = streader.Item("cfValue").ToString
                    Case "nimbusurl"
                        txtPortalURL.Text = streader.Item("cfValue").ToString
                    Case "portalurl"
                        txtPortalURL.Text = streader.Item("cfValue").ToString
                    Case "dsn"
                        cbxDsnName.SelectedItem = streader.Item("cfValue")
                    Case "dsnlogin"
                        txtDsnLogin.Text = CStr(streader.Item("cfValue"))
                    Case "dsnpassword"
                        txtDsnPassword.Text = CStr(streader.Item("cfValue"))
                    Case "tableview"
                        ' This test reads the DSN name, login and password already set on the
                        ' form, so the dsn, dsnlogin and dsnpassword rows must come before the
                        ' tableview row. The query orders rows by header name, so those rows
                        ' are read first. A failed test throws, the Catch below shows the message,
                        ' and every row after it is left unloaded.
                        If Not TestDSNConnection(CStr(cbxDsnName.SelectedItem), txtDsnLogin.Text, txtDsnPassword.Text, True) Then
                            Throw New Exception("Can not connect to database" & vbCrLf & "Connection error")
                        Else
                            ComboBoxTableViews.SelectedItem = streader.Item("cfValue").ToString
                        End If

                    Case "clientlist"
                        Dim sClientList As String
                        Dim arr As String()
                        ListBoxClientList.Items.Clear()
                        ' A database null is not Nothing, so this test passes for it; ToString
                        ' then gives an empty string and Split returns one empty element, adding a
                        ' single blank entry. Otherwise a,b,c yields three entries, with any
                        ' spaces after the commas kept.
                        If streader.Item("cfValue") IsNot Nothing Then
                            arr = Split(streader.Item("cfValue").ToString, ",")
                            For Each sClientList In arr
                                ListBoxClientList.Items.Add(sClientList)
                            Next
                        End If

                    Case "usecfpath"
                        ' Compared as a number through late binding: 1 checks the box, other
                        ' numbers uncheck it, and non-numeric text throws into the Catch.
                        If streader.Item("cfValue") = 1 Then
                            Me.CheckBoxUseCFPath.CheckState = CheckState.Checked
                        Else
                            Me.CheckBoxUseCFPath.CheckState = CheckState.Unchecked
                        End If

                    Case "fsserver"
                        TextBoxFileStoreServer.Text = streader.Item("cfValue").ToString
                        sFileServerName = TextBoxFileStoreServer.Text
                    Case "fslocation"
                        TextBoxFileStoreLocation.Text = streader.Item("cfValue").ToString
                        sFileServerLocation = TextBoxFileStoreLocation.Text
                    Case "usescm"
                        ' The flag is set to 1 only here. A stored value other than 1 unchecks the
                        ' box but leaves iUseSCM as it was, and the usemssp and
                        ' spcustomrootfoldercheck cases below follow the same pattern.
                        If streader.Item("cfValue") = 1 Then
                            CheckBoxUseSCM.Checked = True
                            iUseSCM = 1
                        Else
                            CheckBoxUseSCM.Checked = False
                        End If
                    Case "scmuri"
                        TextBoxSCMURL.Text = streader.Item("cfValue").ToString
                        sSCMUri = TextBoxSCMURL.Text
                    Case "scmusername"
                        TextBoxSCMUsername.Text = streader.Item("cfValue").ToString
                        sSCMUsername = TextBoxSCMUsername.Text


                    Case "scmpassword"
                        ' Stored passwords pass through DecodeText before being shown and kept, as
                        ' in the other password rows.
                        TextBoxSCMPassword.Text = DecodeText(streader.Item("cfValue").ToString)
                        sSCMPassword = TextBoxSCMPassword.Text

                    Case "scmnotification"
                        ' The text goes through CInt and is cast to NOTIFICATIONS, so non-numeric
                        ' text throws and stops the load. A number matching none of the three
                        ' members is still stored but leaves the radio buttons unchanged.
                        sNofification = CType(CInt(streader.Item("cfValue").ToString), NOTIFICATIONS)
                        Select Case sNofification
                            Case NOTIFICATIONS.DONOT
                                RadioButtonDoNotNotify.Checked = True
                            Case NOTIFICATIONS.PROMPT
                                RadioButtonPromptMe.Checked = True
                            Case NOTIFICATIONS.ALWAYS
                                RadioButtonAlwaysSent.Checked = True
                        End Select
                    Case "usemssp"
                        If streader.Item("cfValue") = 1 Then
                            CheckBoxUseSP.Checked = True
                            iUseSP = 1 'true
                        Else
                            CheckBoxUseSP.Checked = False

                        End If
                    Case "spuri"
                        TextBoxSiteURI.Text = streader.Item("cfValue").ToString
                        sSPSiteUri = TextBoxSiteURI.Text

                    Case "spusername"
                        TextBoxSPUsername.Text = streader.Item("cfValue").ToString
                        sSPUsername = TextBoxSPUsername.Text

                    Case "sppassword"
                        TextBoxSPPassword.Text = DecodeText(streader.Item("cfValue").ToString)
                        sSPPassword = TextBoxSPPassword.Text

                    Case "spcustomrootfoldercheck"

                        If streader.Item("cfValue") = 1 Then
                            CheckBoxSPUseCustomRootFolder.Checked = True
                            iUseSPCustomFolder = 1
                        Else
                            CheckBoxSPUseCustomRootFolder.Checked = False
                        End If
                    Case "spcustomrootfolder"
                        TextBoxUseSPCustomFolder.Text = streader.Item("cfValue").ToString
                        sSPUserCustomRootFolder = TextBoxUseSPCustomFolder.Text

                    Case "sprootfolder"
                        TextBoxSPRootFolder.Text = streader.Item("cfValue").ToString
                        sSPRootFolder = TextBoxSPRootFolder.Text
                    Case "filesiteenable"
                        ' CBool accepts numbers, where any non-zero value is True, as well as the
                        ' strings True and False. Unlike the 0/1 flags above, this case also
                        ' resets its flag to False.
                        If CBool(streader.Item("cfValue")) Then
                            CheckBoxInterwoven.Checked = True
                            bUseInterwoven = True
                        Else
                            CheckBoxInterwoven.Checked = False
                            bUseInterwoven = False
                        End If
                    Case "filesiteserver"
                        TextBoxFileSiteServer.Text = streader.Item("cfValue").ToString
                        sFileSiteServer = TextBoxFileSiteServer.Text
                    Case "filesitedatabase"
                        TextBoxFileSiteDMS.Text = streader.Item("cfValue").ToString
                        sFileSiteDatabase = TextBoxFileSiteDMS.Text
                    Case "filesitelogin"
                        TextBoxFileSiteLogin.Text = streader.Item("cfValue").ToString
                        sFileSiteLogin = TextBoxFileSiteLogin.Text
                    Case "filesitepassword"
                        TextBoxFileSitePassword.Text = DecodeText(streader.Item("cfValue").ToString)
                        sFileSitePassword = TextBoxFileSitePassword.Text
                    Case "filesitecustom1"
                        TextBoxFileSiteCustom1.Text = streader.Item("cfValue").ToString
                        sFileSiteCustom1 = TextBoxFileSiteCustom1.Text
                    Case "filesitecustom2"
                        TextBoxFileSiteCustom2.Text = streader.Item("cfValue").ToString
                        sFileSiteCustom2 = TextBoxFileSiteCustom2.Text
                    Case "filesitecustom3"
                        TextBoxFileSiteCustom3.Text = streader.Item("cfValue").ToString
                        sFileSiteCustom3 = TextBoxFileSiteCustom3.Text

                End Select
            Loop
            streader.Close()
            ' The file-store group is enabled only when both the server and location boxes are
            ' non-empty. If an earlier row throws, this step is skipped and the group keeps its
            ' previous state.
            If TextBoxFileStoreServer.Text <> "" And TextBoxFileStoreLocation.Text <> "" Then
                GroupBoxFileStore.Enabled = True
            Else
                GroupBoxFileStore.Enabled = False
            End If
        Catch ex As Exception
            ' Errors, including the DSN failure thrown above, end the loop and are shown rather
            ' than rethrown, so the caller carries on after a partial load.
            MsgBox(ex.Message)
        Finally
            command.Dispose()
            command = Nothing
            dbConnection.Close()
        End Try
    End Sub
End Class
