' Loads, checks and saves this admin form's settings, which live in three places: an INI file at
' sConfigPath holding folder paths and list options, a configuration database under the chosen
' system-settings folder, and an XML control file in that same folder listing the users and
' machines that use the configuration. Form1_Load fills the controls from the INI file, or from
' the database when no INI file exists. It loads integration types and system settings only when
' the database file is present, then checks what the selected integration type needs. Saving
' starts in the Save or Exit menu handlers, which check the input and then call SaveConfigFile or
' UpdateConfigFile to write the INI keys and store and reload the database settings. Shared form
' fields such as bValueChange, sSysString and _sConfigDBFullpath carry state between handlers. The
' folder picker and text box events set bValueChange, which Exit uses to decide whether to offer a
' save.
Imports System.IO
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A save is offered only when bValueChange is set, and answering No closes the form without
    ''' writing. If a check fails after Yes, the Exit Sub skips Me.Close, so the form stays open for
    ''' correction. This path does not make the SCM and file-site checks that the Save menu makes.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        If (bValueChange = True AndAlso MsgBox("You have made changes on some of the settings, would you like to save them?", MsgBoxStyle.YesNo, "Save Setting") = MsgBoxResult.Yes) Then
            ' The integration type is lowercased with its spaces removed before comparing, so
            ' "Directory Structure" matches "directorystructure".
            If (LCase(Replace(cbxIntegrationType.SelectedItem, " ", "")) = "directorystructure") Then
                If (txtDirectoryStrucPath.Text = "") Then
                    MsgBox("Please select Client Folder Path", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "Client Folder path Missing")
                    Exit Sub
                End If
            ElseIf (LCase(Replace(cbxIntegrationType.SelectedItem, " ", "")) = "handisoft") Then
                ' Or evaluates all three tests, not just the first, and any one of a missing DSN,
                ' login or password blocks the save.
                If ((cbxDsnName.SelectedItem Is Nothing) Or txtDsnLogin.Text = "" Or txtDsnPassword.Text = "") Then
                    MsgBox("Please specify/setup the DSN connection", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "DSN connection Missing")
                    Exit Sub
                End If
            End If
            ' This path writes portal and systemsettings, and the other path keys where they
            ' differ from the file.
            UpdateConfigFile(sConfigPath & "\" & sConfigFile)
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Puts a chosen folder into txtPortalPath. LaunchFolderPicker sets bValueChange even if the
    ''' dialog is cancelled.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchFolderPicker("System Setting Folder", "txtPortalPath")
    End Sub
    ''' <summary>
    ''' The config folder and an empty config file are created before any check runs, so they exist
    ''' even when a later check stops the save.
    ''' </summary>
    Private Sub SaveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem1.Click
        Dim fs As FileStream
        Dim bSaved As Boolean = False
        Try
            If Directory.Exists(sConfigPath) = False Then
                Directory.CreateDirectory(sConfigPath)
            End If
            If File.Exists(sConfigPath & "\" & sConfigFile) = False Then
                fs = File.Open(sConfigPath & "\" & sConfigFile, FileMode.Create)
                fs.Close()
            End If
            ' With no integration type selected, the type-specific checks are skipped entirely.
            If Not cbxIntegrationType.SelectedItem Is Nothing Then
                If (LCase(Replace(cbxIntegrationType.SelectedItem, " ", "")) = "directorystructure") Then
                    If (txtDirectoryStrucPath.Text = "") Then
                        MsgBox("Please select Client Folder Path", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "Client Folder path Missing")
                        Exit Sub
                    End If
                ElseIf (LCase(Replace(cbxIntegrationType.SelectedItem, " ", "")) = "handisoft") Then
                    If ((cbxDsnName.SelectedItem Is Nothing) Or txtDsnLogin.Text = "" Or txtDsnPassword.Text = "") Then
                        MsgBox("Please specify/setup the DSN connection", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "DSN connection Missing")
                        Exit Sub
                    End If
                End If
            End If
            ' When SCM is checked, the URL and login name are required, but the password may be
            ' empty.
            If (CheckBoxUseSCM.CheckState = CheckState.Checked) Then
                If (TextBoxSCMURL.Text = "") Then
                    MsgBox("Secure Client Manager URL cannot be empty!", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "Config entry error")
                    Exit Sub
                End If
                If (TextBoxSCMUsername.Text = "") Then
                    MsgBox("Secure Client Manager Login name cannot be empty!", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "Config entry error")
                    Exit Sub
                End If
            End If

            ' The shared sFileSite values are assigned one at a time as each check passes. A
            ' failure on a later field clears bUseInterwoven and returns, leaving the earlier
            ' values already updated.
            If (CheckBoxInterwoven.CheckState = CheckState.Checked) Then
                If (TextBoxFileSiteServer.Text = "") Then
                    MsgBox("Interwoven sever name cannot be empty!", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "Config entry error")
                    bUseInterwoven = False
                    Exit Sub
                Else
                    sFileSiteServer = TextBoxFileSiteServer.Text
                End If
                If (TextBoxFileSiteDMS.Text = "") Then
                    MsgBox("Interwoven sever name cannot be empty!", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "Config entry error")
                    bUseInterwoven = False
                    Exit Sub
                Else
                    sFileSiteDatabase = TextBoxFileSiteDMS.Text
                End If
                If (TextBoxFileSiteLogin.Text = "") Then
                    MsgBox("Interwoven login name cannot be empty!", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "Config entry error")
                    bUseInterwoven = False
                    Exit Sub
                Else
                    sFileSiteLogin = TextBoxFileSiteLogin.Text
                End If

                ' The password and the three custom fields are copied without checks, so empty
                ' values are accepted.
                sFileSitePassword = TextBoxFileSitePassword.Text

                sFileSiteCustom1 = TextBoxFileSiteCustom1.Text
                sFileSiteCustom2 = TextBoxFileSiteCustom2.Text
                sFileSiteCustom3 = TextBoxFileSiteCustom3.Text
            End If

            ' Unlike the Exit path, every INI key is deleted and rewritten here, whether or not it
            ' changed.
            SaveConfigFile(sConfigPath & "\" & sConfigFile)
            ' SaveConfigFile reports its own errors in a message box and does not rethrow them, so
            ' bSaved is True whenever that call returns.
            bSaved = True

            ' The control file sits in the system-settings folder under the name sControlFile.
            ' With no folder chosen, it is not created or updated.
            If (txtSystemSettings.Text <> "") Then
                ' Exit Sub inside Try still runs the Finally block, so the refresh or reload
                ' prompt below appears after this branch too. The earlier Exit Subs pass through
                ' Finally before the save, so they give no prompt.
                FinaliseConfig(Path.Combine(txtSystemSettings.Text, sControlFile))
                Exit Sub
            End If

        Catch ex As Exception
            ' Errors from creating the folder or file land here before bSaved is set, so no
            ' refresh or reload prompt follows.
            MsgBox("SaveToolStripMenuClick - Error: " & ex.Message)
        Finally
            fs = Nothing

            ' The startup type is the first command-line argument. Only -a and -l produce a
            ' prompt, only once the settings were saved, and the form closes after the OK.
            If bSaved And bLaunchFromApplication And sStartupType = "-a" Then

                If (MsgBox("Click on REFRESH button on Main application to apply the changes", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MsgBoxStyle), "System Setting changed") = MsgBoxResult.Ok) Then
                    Me.Close()
                End If

            ElseIf bSaved And bLaunchFromApplication And sStartupType = "-l" Then
                If (MsgBox("Please RELOAD Cloud Filer to apply the changes", CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MsgBoxStyle), "System Setting changed") = MsgBoxResult.Ok) Then
                    Me.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes the INI keys for the Exit path, using a mix of unconditional writes and writes only
    ''' where the file value differs.
    ''' </summary>
    Private Sub UpdateConfigFile(ByVal sInFullFilename As String)
        Dim res As String = ""
        Try
            ' When the key "nimbus" has a value it is deleted, and "portal" is then written.
            ' Form1_Load reads "nimbus" first, so removing it makes "portal" the value that loads.
            res = INIRead(sInFullFilename, "General", "nimbus", "")
            If res <> "" Then
                INIDelete(sInFullFilename, "General", "nimbus", txtPortalPath.Text)
            End If
            INIWrite(sInFullFilename, "General", "portal", txtPortalPath.Text)

            ' An empty txtSystemSettings leaves the stored systemsettings value alone here. The
            ' check below still writes it when the stored value reads empty.
            If (txtSystemSettings.Text <> "") Then
                INIDelete(sInFullFilename, "General", "systemsettings", txtSystemSettings.Text)
                INIWrite(sInFullFilename, "General", "systemsettings", txtSystemSettings.Text)
            End If
            ' This re-reads the key after the write above. If portal still reads empty, for
            ' example because txtPortalPath is empty, it is deleted and written again.
            res = INIRead(sInFullFilename, "General", "portal", "")
            If res = "" Then
                INIDelete(sInFullFilename, "General", "portal", txtPortalPath.Text)
                INIWrite(sInFullFilename, "General", "portal", txtPortalPath.Text)
            End If

            res = INIRead(sInFullFilename, "General", "systemsettings", "")
            If res = "" Then
                INIDelete(sInFullFilename, "General", "systemsettings", txtSystemSettings.Text)
                INIWrite(sInFullFilename, "General", "systemsettings", txtSystemSettings.Text)
            End If

            ' Unlike SaveConfigFile, the keys below are written only where the file value
            ' differs from the textbox.
            res = INIRead(sInFullFilename, "General", "mobiledevice", "")
            ' Example: the file has C:\m and the box has C:\m, so nothing is written. If the box
            ' is cleared to "", the key is rewritten with an empty value.
            If res <> txtMobileDevice.Text Then
                INIDelete(sInFullFilename, "General", "mobiledevice", txtMobileDevice.Text)
                INIWrite(sInFullFilename, "General", "mobiledevice", txtMobileDevice.Text)
            End If

            res = INIRead(sInFullFilename, "General", "phonedevice", "")
            If res <> txtSmartPhonePath.Text Then
                INIDelete(sInFullFilename, "General", "phonedevice", txtSmartPhonePath.Text)
                INIWrite(sInFullFilename, "General", "phonedevice", txtSmartPhonePath.Text)
            End If

            res = INIRead(sInFullFilename, "General", "clientfolder", "")
            If res <> txtDirectoryStrucPath.Text Then
                INIDelete(sInFullFilename, "General", "clientfolder", txtDirectoryStrucPath.Text)
                INIWrite(sInFullFilename, "General", "clientfolder", txtDirectoryStrucPath.Text)
            End If
            ' Database settings are saved and reloaded only when a database path is known.
            ' SaveConfigFile does this without that condition.
            If _sConfigDBFullpath <> "" Then
                SaveSystemSetting()
                ClearIntegrationType()
                LoadIntegrationType()
                LoadSystemSetting()
            End If
            res = ""
        Catch ex As Exception
            ' The error is shown but not rethrown, so ExitToolStripMenuItem_Click still closes the
            ' form after a failed write.
            MsgBox("SaveConfigFile - Error: " & ex.Message)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Rewrites every key in the General section with a delete followed by a write, then saves the
    ''' database settings and reloads the integration types and system settings.
    ''' </summary>
    Private Sub SaveConfigFile(ByVal sInFullFilename As String)
        Dim res As String = ""
        Try
            res = INIRead(sInFullFilename, "General", "nimbus", "")
            If res <> "" Then
                INIDelete(sInFullFilename, "General", "nimbus", txtPortalPath.Text)
            End If
            INIDelete(sInFullFilename, "General", "portal", txtPortalPath.Text)
            INIWrite(sInFullFilename, "General", "portal", txtPortalPath.Text)
            INIDelete(sInFullFilename, "General", "systemsettings", txtSystemSettings.Text)
            INIWrite(sInFullFilename, "General", "systemsettings", txtSystemSettings.Text)

            INIDelete(sInFullFilename, "General", "mobiledevice", txtMobileDevice.Text)
            INIWrite(sInFullFilename, "General", "mobiledevice", txtMobileDevice.Text)

            INIDelete(sInFullFilename, "General", "phonedevice", txtSmartPhonePath.Text)
            INIWrite(sInFullFilename, "General", "phonedevice", txtSmartPhonePath.Text)

            INIDelete(sInFullFilename, "General", "clientfolder", txtDirectoryStrucPath.Text)
            INIWrite(sInFullFilename, "General", "clientfolder", txtDirectoryStrucPath.Text)

            ' CType of a CheckState to String gives its numeric value: "0" for Unchecked, "1" for
            ' Checked and "2" for Indeterminate. Form1_Load reads it back with CBool, so both "1"
            ' and "2" load as checked.
            INIDelete(sInFullFilename, "General", "useclientlist", CType(CheckBoxUseWithClientList.CheckState, String))
            INIWrite(sInFullFilename, "General", "useclientlist", CType(CheckBoxUseWithClientList.CheckState, String))

            INIDelete(sInFullFilename, "General", "alwaysUseFolderlist", CType(CheckBoxAlwaysUseFolderList.CheckState, String))
            INIWrite(sInFullFilename, "General", "alwaysUseFolderlist", CType(CheckBoxAlwaysUseFolderList.CheckState, String))

            ' Unlike UpdateConfigFile, these four calls run even when _sConfigDBFullpath is empty.
            SaveSystemSetting()
            ClearIntegrationType()
            LoadIntegrationType()
            LoadSystemSetting()

            res = ""
        Catch ex As Exception
            MsgBox("SaveConfigFile - Error: " & ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Startup order is: read the command line, list DSNs, read the INI file or the general
    ''' settings, locate the database and load its types and settings, then check the chosen
    ''' integration type and enable the SCM and SP fields.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sResult As String
        Dim sMessage As String
        Dim bExit As Boolean

        Try
            ' The first argument becomes sStartupType. The values "-a" and "-l" later pick the
            ' prompt shown after a save.
            If My.Application.CommandLineArgs.Count > 0 Then
                bLaunchFromApplication = True
                sStartupType = My.Application.CommandLineArgs.First
            End If
            LoadDSNList()
            sWindowsUserName = System.Security.Principal.WindowsIdentity.GetCurrent.Name
            ' An existing INI file wins. The database general settings are read only when there is
            ' no INI file and _sConfigDBFullpath is already set.
            If File.Exists(sConfigPath & "\" & sConfigFile) = True Then

                ' The old "nimbus" key is preferred over "portal" whenever it has a value.
                sResult = INIRead(sConfigPath & "\" & sConfigFile, "General", "nimbus", "")
                If sResult <> "" Then
                    txtPortalPath.Text = INIRead(sConfigPath & "\" & sConfigFile, "General", "nimbus", "")
                Else
                    txtPortalPath.Text = INIRead(sConfigPath & "\" & sConfigFile, "General", "portal", "")
                End If
                txtSystemSettings.Text = INIRead(sConfigPath & "\" & sConfigFile, "General", "systemsettings", "")
                txtMobileDevice.Text = INIRead(sConfigPath & "\" & sConfigFile, "General", "mobiledevice", "")
                txtSmartPhonePath.Text = INIRead(sConfigPath & "\" & sConfigFile, "General", "phonedevice", "")
                txtDirectoryStrucPath.Text = INIRead(sConfigPath & "\" & sConfigFile, "General", "clientfolder", "")
                ' The default "0" makes a missing key load as unchecked. Text that CBool cannot
                ' convert throws into the Catch, which skips the rest of loading.
                CheckBoxUseWithClientList.Checked = CBool(INIRead(sConfigPath & "\" & sConfigFile, "General", "useclientlist", "0"))
                CheckBoxAlwaysUseFolderList.Checked = CBool(INIRead(sConfigPath & "\" & sConfigFile, "General", "alwaysusefolderlist", "0"))
            ElseIf _sConfigDBFullpath <> "" Then
                LoadGeneralSetting()
            End If

            ' With no system-settings folder the settings group stays disabled. Only
            ' ConfigureSystemTab re-enables it.
            If (txtSystemSettings.Text = "") Then
                lblDatabasename.Text = "No configuration database found"
                SettingsGroupBox.Enabled = False
            End If
            sSysString = txtSystemSettings.Text

            ' The integration list is always cleared, but it is reloaded only when the file
            ' DATABASENAME exists in the settings folder. Otherwise the checks below see no
            ' selection and no branch runs.
            ClearIntegrationType()
            If sSysString <> "" Then
                If File.Exists(CheckDirectory(sSysString) & DATABASENAME) Then
                    lblDatabasename.Text = DATABASENAME
                    _sConfigDBFullpath = CheckDirectory(sSysString) & DATABASENAME
                    LoadIntegrationType()
                    LoadSystemSetting()
                End If

            End If
            bExit = False
            'here for error checking
            sResult = LCase(Replace(cbxIntegrationType.SelectedItem, " ", ""))

            ' Each failed requirement throws. The Catch shows it as a Load error, and the SCM and
            ' SP enabling step below is skipped, so those text boxes keep their design-time state
            ' while the form still opens.
            If sResult = "directorystructure" Then
                If txtDirectoryStrucPath.Text <> "" Then
                    If Directory.Exists(txtDirectoryStrucPath.Text) = False Then
                        sMessage = "Client Folder Path not no longer accessible or missing, please check and verify the path" & vbNewLine _
                            & "Client Folder Path required for Directory Structure Integration"
                        bExit = True
                        Throw New Exception(sMessage)

                    End If
                Else
                    sMessage = "Client Folder Path missing" & vbNewLine & "Client Folder Path required for Directory Structure Integration"
                    bExit = True
                    Throw New Exception(sMessage)

                End If
                ' Directory structure integration cannot use the file store, so that group is
                ' disabled. VALNEVIK enables it only after the connection test passes.
                GroupBoxFileStore.Enabled = False 'cant use integration
            ElseIf sResult = "valnevik_dm" Then
                ' Both the configuration lookup and TestConnection must succeed before
                ' GroupBoxFileStore is enabled.
                If GetMYOBAEConfiguration() = False Then
                    sMessage = "VALNEVIK AE configuration path not found, please check if VALNEVIK AE is installed on this machine"
                    bExit = True
                    Throw New Exception(sMessage)
                Else
                    GetMYOBAEDataConnectionString()
                    If TestConnection() = False Then
                        sMessage = ""
                        sMessage = "Can not connect to VALNEVIK AE database, please check VALNEVIK AE configuration on this machine"
                        bExit = True
                        Throw New Exception(sMessage)
                    End If
                End If
                GroupBoxFileStore.Enabled = True 'can use integration

            ElseIf sResult = "interwoven" Then
            ElseIf sResult = "handisoft" Then
            End If

            ' An iUseSCM or iUseSP value of 1 enables that group's fields, and any other value
            ' disables them.
            If bExit = False Then

                If iUseSCM = 1 Then
                    TextBoxSCMURL.Enabled = True
                    TextBoxSCMUsername.Enabled = True
                    TextBoxSCMPassword.Enabled = True
                Else
                    TextBoxSCMURL.Enabled = False
                    TextBoxSCMUsername.Enabled = False
                    TextBoxSCMPassword.Enabled = False
                End If

                If iUseSP = 1 Then
                    TextBoxSiteURI.Enabled = True
                    TextBoxSPUsername.Enabled = True
                    TextBoxSPPassword.Enabled = True
                    TextBoxSPRootFolder.Enabled = True
                Else
                    TextBoxSiteURI.Enabled = False
                    TextBoxSPUsername.Enabled = False
                    TextBoxSPPassword.Enabled = False
                    TextBoxSPRootFolder.Enabled = False
                End If


            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            MsgBox("Load - Error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Records the current user and machine in the XML control file, creating the file on first
    ''' use. An entry is added only when neither name is found in the file, and an entry is replaced
    ''' when the user is found without the current machine.
    ''' </summary>
    Private Sub FinaliseConfig(ByVal sInFullFilename As String)
        'Function check the entire setting/config
        Dim fs As FileStream
        Dim objXmDoc As New XmlDocument 'XML Document Object
        Dim iCount As Integer
        Dim xNode As XmlNode
        Dim objRoot As XmlElement


        Try

            ' The guard checks sConfigPath, not the folder holding sInFullFilename. Its message,
            ' the method name, is shown by the Catch together with the permission hint.
            If Directory.Exists(sConfigPath) = False Then
                Throw New Exception("FinalisedConfig")
            End If
            ' A new file gets a Config root whose numberOfChild is 1, and one Users entry for this
            ' user and machine with userId 1.
            If File.Exists(sInFullFilename) = False Then
                fs = File.Open(sInFullFilename, FileMode.Create)
                fs.Close()

                WriteXMLHeader(sInFullFilename, "Config", {"numberOfChild,1"})
                'add current user
                WriteXMLNode(sInFullFilename, "Config", "Users", {"UName," & My.User.Name, "Machine," & My.Computer.Name}, "", "")

                AddAttrribute(sInFullFilename, "Users", "userId", "1")

                ' The second call ORs in the current attributes, so Hidden stays set next to
                ' Encrypted.
                File.SetAttributes(sInFullFilename, FileAttributes.Hidden)
                File.SetAttributes(sInFullFilename, File.GetAttributes(sInFullFilename) Or FileAttributes.Encrypted)

            Else
                objXmDoc.Load(sInFullFilename)
                objRoot = objXmDoc.DocumentElement
                ' iCount comes from the in-memory document loaded before any change, while the
                ' helpers below edit the file by path. If the machine name is found but the user
                ' name is not, or both are found, nothing is written.
                iCount = objRoot.ChildNodes.Count
                'check current user

                'this function will check the username and machine name, if error for username/machine, the second parameter will be empty
                'userfullpath,xnode,"searchtext","innerTextString[,keyword]"
                If CheckNodeWithInnerText(sInFullFilename, objRoot, My.User.Name) = False And CheckNodeWithInnerText(sInFullFilename, objRoot, My.Computer.Name) = False Then
                    'if neither exists then need to add the user
                    objRoot = WriteXMLNode(sInFullFilename, "Config", "Users", {"UName," & My.User.Name, "Machine," & My.Computer.Name}, "userId", CStr(iCount + 1))

                    ' WriteXMLNode returning Nothing is treated as a failed add, and numberOfChild
                    ' is then left unchanged.
                    If objRoot Is Nothing Then
                        Throw New Exception("Error adding current user")
                    End If
                    AddAttrribute(sInFullFilename, "Config", "numberOfChild", CStr(iCount + 1))
                ElseIf CheckNodeWithInnerText(sInFullFilename, objRoot, My.User.Name) = True And CheckNodeWithInnerText(sInFullFilename, objRoot, My.Computer.Name) = False Then
                    ' the user exists under different Machine name
                    xNode = GetNodeWithInnerText(sInFullFilename, My.User.Name)
                    ' Example: with 3 child nodes and the user listed under another machine, that
                    ' node is deleted, iCount becomes 3 - 1 = 2, and the new entry gets userId 3
                    ' with numberOfChild 3. The minus one offsets the stale count from before the
                    ' deletion. If the delete returns False, nothing else happens.
                    If DeleteXMLNodeWithNode(sInFullFilename, xNode) = True Then
                        iCount = objRoot.ChildNodes.Count - 1
                        objRoot = WriteXMLNode(sInFullFilename, "Config", "Users", {"UName," & My.User.Name, "Machine," & My.Computer.Name}, "userId", CStr(iCount + 1))
                        If objRoot Is Nothing Then
                            Throw New Exception("Error adding current user")
                        End If
                        AddAttrribute(sInFullFilename, "Config", "numberOfChild", CStr(iCount + 1))

                    End If

                End If
            End If


        Catch ex As Exception
            ' Every failure, including a missing sConfigPath, is reported with the same
            ' write-permission hint.
            MsgBox(ex.Message & ", Can not finalized configuration, please make sure you have write permission to the folder selected")
        Finally
            fs = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the system tab after a new settings folder is chosen: it locates or offers to create
    ''' the database, then fills the integration list and settings from it.
    ''' </summary>
    Private Sub ConfigureSystemTab()
        Try
            ' An empty path only clears the label. txtSystemSettings_TextChanged is what disables
            ' the settings group.
            If (txtSystemSettings.Text = "") Then
                lblDatabasename.Text = ""
                Exit Sub
            End If
            sSysString = txtSystemSettings.Text


            If Directory.Exists(sSysString) = False Then
                Throw New Exception("The path you selected does not exists or you do not have appropriate permission to access it")
            End If


            ' _sConfigDBFullpath is set in both branches, so declining to create the file still
            ' leaves it pointing at a missing file, and the loads below run against that path.
            If File.Exists(CheckDirectory(sSysString) & DATABASENAME) = True Then
                _sConfigDBFullpath = CheckDirectory(sSysString) & DATABASENAME 'do the file exists checking in the load form same as portal folder.
            Else
                'No file found, prompt user to ask if they want to create one
                _sConfigDBFullpath = CheckDirectory(sSysString) & DATABASENAME
                If MsgBoxResult.Yes = MsgBox("Selected folder does not contain configuration file" & vbNewLine & "Would you like to create new one?", MsgBoxStyle.YesNo, "Configuration Missing") Then
                    CreateDatabase()
                    lblSystemSettingMessage.Visible = True
                End If
            End If

            ' The list is reset to a single "None" entry before the types are loaded, instead of
            ' calling ClearIntegrationType as Form1_Load does.
            cbxIntegrationType.Items.Clear()
            cbxIntegrationType.Items.Add("None")
            LoadIntegrationType()
            LoadSystemSetting()
            LoadGeneralSetting()

            ' This is the only place here that enables SettingsGroupBox again.
            SettingsGroupBox.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message & ", Can not configure system the tab")
        End Try
    End Sub
    'Syncronize the file name
    'control name
    '1. txtSystemSettings, database2 folder path
    '2. txtPortalPath , Cloud filer portal installed folder path
    '3. txtMobileDevice, Cloud filer mobile device html file path
    '4. txtSmartPhonePath ,Cloud Filer mobile phone html file( rename from custom html file)
    '5. path for directory structure
    Private Sub ButtonDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDatabase.Click

        ' Only an OK reconfigures the tab. Cancelling leaves it as it was, although bValueChange
        ' has already been set.
        If LaunchFolderPicker("System Setting Folder", "txtSystemSettings") = DialogResult.OK Then

            ConfigureSystemTab()
        End If

    End Sub
    ''' <summary>
    ''' Shows a folder dialog and copies the chosen path into the text box named by sControlName. It
    ''' returns OK only when the user picked a folder.
    ''' </summary>
    Private Function LaunchFolderPicker(ByVal sDescr As String, ByVal sControlName As String) As DialogResult
        Dim dl As New FolderBrowserDialog

        dl.RootFolder = System.Environment.SpecialFolder.MyComputer
        dl.Description = sDescr
        dl.ShowNewFolderButton = True
        Try
            ' The flag is set before the dialog opens, so even a cancelled pick makes Exit offer
            ' to save.
            bValueChange = True
            If dl.ShowDialog = DialogResult.OK Then
                Select Case sControlName
                    Case "txtSystemSettings"
                        txtSystemSettings.Text = dl.SelectedPath
                    Case "txtPortalPath"
                        txtPortalPath.Text = dl.SelectedPath
                    Case "txtMobileDevice"
                        txtMobileDevice.Text = dl.SelectedPath
                    Case "txtSmartPhonePath"
                        txtSmartPhonePath.Text = dl.SelectedPath
                    Case "txtDirectoryStrucPath"
                        txtDirectoryStrucPath.Text = dl.SelectedPath
                    Case Else
                End Select
                ' On cancel the function keeps its default value, DialogResult.None. An unmatched
                ' control name still returns OK without changing any text box.
                LaunchFolderPicker = DialogResult.OK

            End If

        Catch ex As Exception
            MsgBox("Browse folder - Error: " & ex.Message & " Source Control: " & sControlName)
        End Try
    End Function

    ''' <summary>
    ''' Focusing or clicking the box marks the settings as changed even when nothing is edited.
    ''' </summary>
    Private Sub txtSystemSettings_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSystemSettings.GotFocus
        bValueChange = True

    End Sub
    Private Sub txtSystemSettings_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSystemSettings.MouseClick
        bValueChange = True

    End Sub
    ''' <summary>
    ''' Clearing the box disables the settings group, and only ConfigureSystemTab enables it again.
    ''' </summary>
    Private Sub txtSystemSettings_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSystemSettings.TextChanged

        If (txtSystemSettings.Text = "") Then
            SettingsGroupBox.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Sets the same change flag as the txtSystemSettings handlers. These two handlers have no
    ''' Handles clause.
    ''' </summary>
    Private Sub txtPortalPath_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        bValueChange = True
    End Sub
    Private Sub txtPortalPath_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        bValueChange = True
    End Sub
End Class
