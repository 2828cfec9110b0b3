' Builds the main form's start-up state from config.ini, the optional configuration database and
' the start-up parameter, then fills the portal, Secure Client Manager, tablet, paper buster and
' phone tree views. It sets the menus and buttons for the integration type in sIntegrationType,
' and for VALNEVIK_DM loads client data through GetVALNEVIKClientData. Any failure lands in one
' outer Catch, which either launches the administration tool (when bLoadAdminProgramm was set
' first) or marks the form to close. The close happens only after the Finally block and
' ResumeLayout have run.
Imports System.IO
Imports bpssvrhost

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub InitiateForm()

        ' Set only by the outer Catch when the administration tool is not launched. It also stops
        ' the read-only warning from being shown for a form that is about to close.
        Dim bFormCloseAtLoad As Boolean = False

        ' Set to "1" inside the VALNEVIK_DM case so that the outer Catch can skip a second error
        ' report.
        Dim sMsg As String = ""

        Try

            ' Paired with the ResumeLayout near the end of the method. That call sits after the
            ' Try/Finally, so the normal path and every handled error path both reach it.
            Me.SuspendLayout()

            writeReport("Configuring component ...", 0)

            ' Button3 is the date filter button; the tooltip text uses whatever sDateFilter holds
            ' when this runs.
            ToolTipFilter.SetToolTip(Button3, "Show client document(s) from " & sDateFilter)

            DateLabel.Text = Now.ToLongDateString

            ' reading ini files.
            sCloudPortalPath = INIRead(_sConfigDefaultPath & "\config.ini", "General", "portal", "")

            ' Kept apart from _sConfigFilePath, which is read from the same key further down; this
            ' copy becomes the label of the fallback portal node.
            sConfigurationPathFromFile = INIRead(_sConfigDefaultPath & "\config.ini", "General", "systemsettings", "")
            writeReport("Reading Cloud Folder Path: " & sCloudPortalPath, 0)

            ' Each device path is kept twice: the *FromFile copy feeds the tree view roots, and
            ' the underscore copy decides whether the matching button is enabled at the end.
            sMobileDevicePathFromFile = INIRead(_sConfigDefaultPath & "\config.ini", "General", "mobiledevice", "")
            _sMobileDevicePath = sMobileDevicePathFromFile
            writeReport("Reading Mobile Path: " & _sMobileDevicePath, 0)

            sPhoneDevicePathFromFile = INIRead(_sConfigDefaultPath & "\config.ini", "General", "phonedevice", "")
            _sPhoneDevicePath = sPhoneDevicePathFromFile
            writeReport("Reading Phone Device Path: " & _sPhoneDevicePath, 0)

            sClientFolderPathFromFile = INIRead(_sConfigDefaultPath & "\config.ini", "General", "clientfolder", "")
            _sClientFolderPath = sClientFolderPathFromFile
            writeReport("Reading Client Folder Path: " & _sClientFolderPath, 0)

            ' Writing "0" when the key is missing makes the next read return "0", so CBool("0")
            ' gives False in the report below. An empty string would make CBool throw and send
            ' start-up to the outer Catch.
            If INIRead(_sConfigDefaultPath & "\config.ini", "General", "useclientlist", "") = "" Then
                INIWrite(_sConfigDefaultPath & "\config.ini", "General", "useclientlist", "0")
            End If

            _UseClientList = INIRead(_sConfigDefaultPath & "\config.ini", "General", "useclientlist", "")

            ' Same default-writing step as useclientlist; the Directory Structure case compares
            ' both flags with the string "0".
            If INIRead(_sConfigDefaultPath & "\config.ini", "General", "alwaysusefolderlist", "") = "" Then
                INIWrite(_sConfigDefaultPath & "\config.ini", "General", "alwaysusefolderlist", "0")
            End If

            _AlwaysUseFolderList = INIRead(_sConfigDefaultPath & "\config.ini", "General", "alwaysusefolderlist", "")

            writeReport("Use client listing: " & CBool(_UseClientList).ToString, 0)

            writeReport("Searching and loading configuration ...", 0)

            ' reading configuration database
            _sConfigFilePath = INIRead(_sConfigDefaultPath & "\config.ini", "General", "systemsettings", "")

            ' cpconfig.mdb is optional: if it is absent, LoadSystemSetting is skipped and start-up
            ' goes on with whatever settings are already held.
            If File.Exists(CheckDirectory(_sConfigFilePath) & "cpconfig.mdb") Then

                writeReport("Configuration found loading config ...", 0)
                ' LoadSystemSetting is called right after this assignment, so the database path
                ' must be set before the call.
                _sConfigDBFullpath = CheckDirectory(_sConfigFilePath) & "cpconfig.mdb"

                LoadSystemSetting()

                writeReport("Configuration loaded ...", 0)

            End If

            writeReport("configuring GUI style ...", 0)
            ' change it into .net style treeview
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.Opaque, True)

            ' set some variables for the treeview.
            FolderTreeView.ShowRootLines = False
            FolderTreeView.ShowNodeToolTips = True
            FolderTreeView.ShowPlusMinus = True

            DocumentDataTreeView.ShowRootLines = False
            DocumentDataTreeView.ShowNodeToolTips = True
            DocumentDataTreeView.ShowPlusMinus = True
            ' A node's FullPath is its file's path on disk only when joined with the system's own
            ' separator, which files opened outside .NET (images, PDF pages) need.
            DocumentDataTreeView.PathSeparator = Path.DirectorySeparatorChar

            If sIntegrationType = "VALNEVIK_DM" Then

                ' For VALNEVIK_DM more than one command-line argument is rejected. bLoadAdminProgramm
                ' is still False here, so the form closes instead of launching the administration
                ' tool.
                If My.Application.CommandLineArgs.Count > 1 Then

                    writeReport("There are to many parameters, to handle!!!", -1)

                    Throw New Exception("To many parameters!!!" & vbNewLine & "application exited")

                End If

            End If

            ' This is the application's own configuration file, not config.ini. Setting
            ' bLoadAdminProgramm before the throw makes the outer Catch start "Cloud Filer
            ' Admin.exe -a" instead of closing the form.
            If File.Exists(sConfigPath & "\" & sConfigFile) = False Then

                bLoadAdminProgramm = True

                writeReport("Can not load configuration file!!! Loading Cloud Filer Administration application tools", -1)

                Throw New Exception("Can not load configuration file!!!" & vbNewLine & "Loading Cloud Filer Administration application tools")

            End If

            ' Each test parses as (x = "") = False, meaning "not empty". The check applies only
            ' when a parameter was passed, the type is not Directory Structure and a portal path
            ' is configured; the parameter must then contain the portal path. String.Contains is
            ' case-sensitive.
            If sParam = "" = False And sIntegrationType = "Directory Structure" = False And sCloudPortalPath = "" = False Then
                If sParam.Contains(sCloudPortalPath) = False Then

                    writeReport("Cloud folder destination path passed different from cloud folder configuration path!!! Please Re-run Cloud Filer Administration application to correct the path problem", -1)

                    Throw New Exception("Cloud folder destination path passed different from cloud folder configuration path!!!" & vbNewLine & "Please Re-run Cloud Filer Administration application to correct the path problem")

                End If
            End If

            writeReport("Loading the root directory ...", 0)

            If sParam = "" = False And sIntegrationType = "Directory Structure" = False And sCloudPortalPath = "" = False Then

                ' Strips the portal prefix to leave the relative root. For example, if
                ' CheckDirectory(sCloudPortalPath) gives C:\Portal\ and sParam is
                ' C:\Portal\ClientA, sRootNode becomes ClientA. For Directory Structure, sRootNode
                ' is not assigned anywhere in this method.
                sRootNode = Replace(sParam, CheckDirectory(sCloudPortalPath), "")

            End If

            ' Both device roots are derived even when the configured path is empty; the populate
            ' calls further down receive them unchanged.
            sMobileDeviceRootNode = CheckDirectory(sMobileDevicePathFromFile)
            sPhoneDeviceRootNode = CheckDirectory(sPhoneDevicePathFromFile)

            writeReport("Populating the root directory view ...", 0)

            ' Only VALNEVIK_DM populates the portal view from the parameter. Every other case gets a
            ' single node labelled with the systemsettings path.
            If sParam = "" = False And sIntegrationType = "VALNEVIK_DM" = True And sCloudPortalPath = "" = False Then

                writeReport("Populating the portal directory view ...", 0)

                PopulatePortalTreeView(sRootNode, sParam)

                ' PopulatePortalTreeView may leave oCloudNodes unset, so a node labelled with the
                ' systemsettings path is created to keep it non-null.
                If oCloudNodes Is Nothing Then

                    oCloudNodes = New TreeNode(sConfigurationPathFromFile)

                End If

            Else

                oCloudNodes = New TreeNode(sConfigurationPathFromFile)

            End If

            ' Display the command string.
            Console.WriteLine(sParam)

            ' adding the scm nodes...
            ' this will get the scm folder setup
            ' with only one level line CP_ScmRequestedFiles
            ' so even if there is no parameters send by
            ' StartScm.exe as the argument file path. or as an
            ' argument.
            ' Task A, Load all files under CP_ScmRequestedFiles folder.

            If iUseSCM = 1 Then

                ' Only the first load copies the command-line parameter. On later runs sSCMParam
                ' keeps the value the previous run reduced it to.
                If bFirstTimeLoad = True Then

                    sSCMParam = sParam

                End If

                If sSCMParam <> "" Then

                    writeReport("Populating the Secure Client Manager directory view with parameters ...", 0)

                    ' Example: C:\SCM\ClientA splits into C:, SCM and ClientA. Removing the last
                    ' segment leaves C:\SCM\, which is rooted, so sSCMParam becomes ClientA.
                    ' Replace removes every occurrence of that segment, not only the trailing one.
                    Dim aParam As String() = sSCMParam.Split({"/"c, "\"c, ";"c})

                    ' A parameter with no separator gives one element and is passed to
                    ' PopulateSCMTreeView as it is.
                    If aParam.Count > 1 Then

                        Dim iCount As Integer = UBound(aParam)

                        Console.WriteLine(Replace(sSCMParam, aParam(iCount), ""))

                        If IO.Path.IsPathRooted(Replace(sSCMParam, aParam(iCount), "")) = True Then

                            writeReport(sSCMParam & "Parameters have root path ...", 0)

                            sSCMParam = aParam(iCount).Replace("/", "").Replace("\", "")

                            Console.WriteLine(sSCMParam)

                            writeReport("Constructing new parameters, removing unused charaters ... new parameters " & sSCMParam, 0)

                        Else

                            ' A non-rooted list such as "ClientA;ClientB" is searched item by
                            ' item, using leading-trimmed values.
                            writeReport("Parameters contains separator charater, processing parameters ... ", 0)

                            writeReport("Searching exact match on parameters ... ", 0)

                            ' The loop variable is a new local that shadows the form's sParam only
                            ' inside the loop, so the form-level parameter is unchanged.
                            For Each sParam As String In aParam

                                writeReport("Processing exact match on paramater " & sParam, 0)

                                If CheckWebspace(LTrim(sParam), False) = True Then

                                    writeReport("Paramater " & sParam & " ...found", 0)

                                    sSCMParam = LTrim(sParam)

                                    writeReport("New paramater " & sSCMParam & " ... set for optimisations", 0)

                                    Exit For

                                Else

                                    writeReport("Paramater " & sParam & " ...not found", 0)

                                    ' A miss clears sSCMParam. If no item matches exactly, it ends
                                    ' up empty, and that triggers the looser search below.
                                    sSCMParam = ""

                                End If

                            Next

                            ' If the possible-match search also finds nothing, sSCMParam stays
                            ' empty. PopulateSCMTreeView then gets "", the same as the
                            ' no-parameter branch.
                            If sSCMParam = "" Then

                                For Each sParam As String In aParam

                                    writeReport("Processing possible match on paramater " & sParam, 0)

                                    If CheckPossibleMatchWebspace(LTrim(sParam)) = True Then

                                        writeReport("Paramater " & sParam & " ...found", 0)

                                        sSCMParam = LTrim(sParam)

                                        writeReport("New paramater " & sSCMParam & " ... set for optimisations", 0)

                                        Exit For

                                    Else

                                        writeReport("Paramater " & sParam & " ...not found", 0)

                                    End If

                                Next

                            End If

                        End If

                    End If

                    PopulateSCMTreeView(sScmRootNode, sSCMParam)

                Else

                    writeReport("Populating the Secure Client Manager directory view without parameters ...", 0)

                    PopulateSCMTreeView(sScmRootNode, "")

                End If

            End If

            ' This covers iUseSCM not being 1 as well as a populate call that set nothing, so
            ' later code always finds an SCM node.
            If oSCMNodes Is Nothing Then

                oSCMNodes = New TreeNode("Dashboard")

            End If

            writeReport("Populating the tablet device directory view ...", 0)

            PopulateMobileDeviceTreeView(sMobileDeviceRootNode, sMobileDevicePathFromFile)

            ' The paper buster view is filled only when the type, folder and folder path are all
            ' non-empty.
            If _PB_Type <> "" Then

                If _PB_Folder <> "" Then

                    If _PB_FolderPath <> "" Then

                        If _PB_FolderPath <> "" Then

                            writeReport("Populating the paper buster directory view ...", 0)

                            PopulateJalvoNixTreeView(_PB_Folder, _PB_FolderPath)

                        End If

                    End If

                End If

            End If

            writeReport("Populating the mobile device directory view ...", 0)

            PopulatePhoneDeviceTreeView(sPhoneDeviceRootNode, sPhoneDevicePathFromFile)

            ' The Case labels below compare exactly, so "directory structure" in another letter
            ' case matches no Case here. The access check further down lower-cases the value
            ' before comparing.
            Dim sIntegrationTypeLocal As String = sIntegrationType

            Select Case sIntegrationTypeLocal

                Case Is = "Directory Structure"

                    Try

                        ' Directory Structure always grants access before anything else in this
                        ' case runs. Even if a later step throws into the empty Catch, the
                        ' read-only warning is not shown.
                        sCurrentUserHaveAccess = True

                        ' filter path or create the rootnode and filter directory create first level node.

                        If _UseClientList = "0" And _AlwaysUseFolderList = "0" Then

                            ComboBoxClientList.Enabled = False

                        Else

                            If sDsn <> "" = True And sDsnLogin <> "" = True Then
                                If _AlwaysUseFolderList <> "" And _AlwaysUseFolderList = "0" Then

                                    SetContactDetails("")

                                Else

                                    SetContactDetailsUsingFolders("")

                                End If

                            Else

                                SetContactDetailsUsingFolders("")

                            End If

                            If ComboBoxClientList.Enabled = False Then
                                ComboBoxClientList.Enabled = True
                            End If

                        End If

                        '' for item displayed
                        If TableLayoutPanel2.Controls.Contains(DocumentDataTreeView) = False Then
                            ' The document view goes into column 0, row 1 of the layout, and only
                            ' if it is not already a child, so repeated runs do not add it twice.
                            TableLayoutPanel2.Controls.Add(DocumentDataTreeView, 0, 1)
                        End If

                        ImportDocumentToolStripMenuItem.Enabled = False
                        UToolStripMenuItem.Enabled = True

                        ' The undo item's final state comes from bUndoFileIsEmpty alone: enabled
                        ' when it is True.
                        If bUndoFileIsEmpty Then

                            UToolStripMenuItem.Enabled = True

                        Else

                            UToolStripMenuItem.Enabled = False

                        End If

                        ' Both paste items are enabled only when a copied file path is recorded
                        ' and CheckIfClipboardIsEmpty returns True for it.
                        If sFileCurrentlyCopied <> "" = True Then
                            If CheckIfClipboardIsEmpty(New FileInfo(sFileCurrentlyCopied)) = True Then

                                PasteToolStripMenuItem.Enabled = True
                                PasteDocumentToolStripMenuItem.Enabled = True

                            Else

                                PasteDocumentToolStripMenuItem.Enabled = False
                                PasteToolStripMenuItem.Enabled = False

                            End If
                        Else

                            PasteDocumentToolStripMenuItem.Enabled = False
                            PasteToolStripMenuItem.Enabled = False

                        End If

                        Button3.Enabled = False

                    Catch ex As Exception

                    End Try

                Case Is = "VALNEVIK_DM"

                    ' A throw inside this Try is caught by the empty Catch below. The remaining
                    ' VALNEVIK menu setup is skipped and start-up continues.
                    Try
                        ' this two line of code should be load first
                        ' this will make or event to fire up.
                        ' at least on load.
                        writeReport("Gathering VALNEVIK connection ...", 0)

                        ' The VALNEVIK AE configuration must be found before any client data is
                        ' requested; otherwise the rest of this case is skipped.
                        If GetMYOBAEConfiguration() = False Then

                            writeReport("VALNEVIK AE configuration path not found, please check if VALNEVIK AE is installed on this machine", -1)

                            Throw New Exception("VALNEVIK AE configuration path not found, please check if VALNEVIK AE is installed on this machine")

                        End If

                        If GetVALNEVIKClientData(sDMClientCodeToSearch) = False Then

                            ' Marks that GetVALNEVIKClientData has already shown its own message box,
                            ' so the outer Catch does not show a second one.
                            sMsg = "1"

                            writeReport("GetVALNEVIKClientData Error", -1)

                            Throw New Exception("GetVALNEVIKClientData Error")

                        End If

                        ' A non-"0" useclientlist loads database contacts into the list. Here
                        ' alwaysusefolderlist plays no part.
                        If _UseClientList <> "0" Then

                            writeReport("Setting up client list ...", 0)

                            SetContactDetails("")

                            writeReport("Enabling client list ...", 0)

                            If ComboBoxClientList.Enabled = False Then
                                ComboBoxClientList.Enabled = True
                            End If

                        Else

                            writeReport("Disabling client list ...", 0)

                            ComboBoxClientList.Enabled = False

                        End If

                        ' for item diplayed
                        If TableLayoutPanel2.Controls.Contains(DocumentDataTreeView) = False Then
                            TableLayoutPanel2.Controls.Add(DocumentDataTreeView, 0, 1)
                        End If

                        ' In this integration only Import stays available; undo, paste and copy
                        ' are switched off whatever their state was.
                        ImportDocumentToolStripMenuItem.Enabled = True
                        UToolStripMenuItem.Enabled = False
                        PasteDocumentToolStripMenuItem.Enabled = False
                        PasteToolStripMenuItem.Enabled = False
                        UToolStripMenuItem.Enabled = False
                        CopyToolStripMenuItem.Enabled = False


                        ' Button3 is disabled only when there is no parameter and no DM root node.
                        ' Both inner branches enable it.
                        If sParam = "" = True And sDMRootNode Is Nothing Then

                            Button3.Enabled = False

                        Else

                            If sDMRootNode Is Nothing = False Then

                                Button3.Enabled = True

                            Else

                                Button3.Enabled = True

                            End If

                        End If

                    Catch ex As Exception

                    End Try

                Case Is = "Interwoven"
                    Try
                        ' A single FileSiteClass instance is created and then reused on later
                        ' runs.
                        If bUseFileSite = True Then

                            If oFileSIte Is Nothing Then

                                oFileSIte = New FileSiteClass

                            End If
                        End If

                        ' The client list the user picks from: the client folders' names.
                        SetContactDetailsUsingFolders("")

                        ImportDocumentToolStripMenuItem.Enabled = False
                        UToolStripMenuItem.Enabled = False
                        PasteDocumentToolStripMenuItem.Enabled = False
                        PasteToolStripMenuItem.Enabled = False
                        UToolStripMenuItem.Enabled = False
                        Button3.Enabled = False

                    Catch ex As Exception

                    End Try

                ' HandiSoft only shows the document view and turns off import, undo, paste and the
                ' date filter button.
                Case Is = "HandiSoft"
                    Try
                        ' for item diplayed
                        If TableLayoutPanel2.Controls.Contains(DocumentDataTreeView) = False Then
                            TableLayoutPanel2.Controls.Add(DocumentDataTreeView, 0, 1)
                        End If

                        ImportDocumentToolStripMenuItem.Enabled = False
                        UToolStripMenuItem.Enabled = False
                        PasteDocumentToolStripMenuItem.Enabled = False
                        PasteToolStripMenuItem.Enabled = False
                        UToolStripMenuItem.Enabled = False
                        Button3.Enabled = False
                    Catch ex As Exception

                    End Try

            End Select

            writeReport("Creating view container", 0)
            ' CreateNewPictureBox is called with an empty string.
            CreateNewPictureBox("")

            ' A fresh ToolTip replaces any earlier one on every run, with yellow background and
            ' black text.
            oTooltip = New ToolTip
            oTooltip.BackColor = Color.Yellow
            oTooltip.ForeColor = Color.Black

            writeReport("All component loaded, application is operational", 0)
            ' change diplay left panel

            WriteFooter(sLogFilePath & "\" & sLogFileName)

            ''' BEGIN TASK A
            ' this will be called when the user click save information
            ' or when the app start
            ' this will display all the files under the user (in C:\SCMUsers\<user_name> if !BIZCARD)
            ' or folder name under C:\scmusers\Bixcard for user BIZCARD).
            ''' END TASK A

            SetUpLeftPanelDefaultDisplay(sCurrentViewDisplay)

            ' BEGIN TASK B
            ' check the user that has open this
            ' application to see if they have
            ' access right to use it.
            ' basically if a user is trying to load
            ' the self development agent
            ' and get here they have access right
            ' since they can get to this point only
            ' if they have the right to done what ever
            ' operation they do.
            If sIntegrationType = "VALNEVIK_DM" Then

                ' BEGIN TASK E
                ' get the current user id.
                If _DM_USERNAME <> "" Then

                    ' The employee id from GetEmpId is what the permission checks below test.
                    _DM_AUTHORITYID = GetEmpId(_DM_USERNAME, _DM_PASSWORD)

                    ' END TASK E

                    Try

                        ' Net effect of the branches: with the check-out permission, the user gets
                        ' access and an enabled tree whether or not the portal root folder exists;
                        ' without it, the tree is disabled. The permission may be queried up to
                        ' three times.
                        If CheckTaskPermission("#Contact #Check Out", _DM_AUTHORITYID) = False And _
                           Directory.Exists(CheckDirectory(sCloudPortalPath) & sRootNode) = False Then

                            EnableDisableTreeView(False)

                        ElseIf CheckTaskPermission("#Contact #Check Out", _DM_AUTHORITYID) = True And _
                               Directory.Exists(CheckDirectory(sCloudPortalPath) & sRootNode) = False Then

                            sCurrentUserHaveAccess = True

                            EnableDisableTreeView(True)

                        ElseIf CheckTaskPermission("#Contact #Check Out", _DM_AUTHORITYID) = True And _
                               Directory.Exists(CheckDirectory(sCloudPortalPath) & sRootNode) = True Then

                            If Directory.Exists(CheckDirectory(sCloudPortalPath) & sRootNode) = False Then

                                EnableDisableTreeView(False)

                            Else

                                sCurrentUserHaveAccess = True

                                EnableDisableTreeView(True)

                            End If

                        Else

                            EnableDisableTreeView(False)

                        End If

                    Catch ex As Exception

                    End Try
                    '' END TASK B
                Else

                    ' With no DM user name, sCurrentUserHaveAccess is not set here, so the
                    ' read-only check after the Try sees whatever value it already held.
                    EnableDisableTreeView(False)

                End If

            ElseIf LCase(sIntegrationType) = "directory structure" Then

                ' With no portal path configured, the tree stays usable. Otherwise it is enabled
                ' only if the portal root joined with sRootNode exists.
                If sCloudPortalPath <> "" Then

                    If Directory.Exists(CheckDirectory(sCloudPortalPath) & sRootNode) = True Then

                        EnableDisableTreeView(True)

                    Else

                        EnableDisableTreeView(False)

                    End If

                Else

                    EnableDisableTreeView(True)

                End If

            End If

            ' END TASK B

            If _sClientFolderPath <> "" Then

                btnDisplayCloud.Enabled = True

            Else

                btnDisplayCloud.Enabled = False

            End If

            If sCloudPortalPath <> "" Then

                btnPortalURL.Enabled = True

            Else

                btnPortalURL.Enabled = False

            End If

            If _sPhoneDevicePath <> "" Then

                btnIphone.Enabled = True

            Else

                btnIphone.Enabled = False

            End If

            If _sMobileDevicePath <> "" Then

                btnDisplayIpadView.Enabled = True

            Else

                btnDisplayIpadView.Enabled = False

            End If

            If iUseSCM = 1 Then

                ButtonSCM.Enabled = True

            Else

                ButtonSCM.Enabled = False

            End If

            If iUseMSSp = 1 Then

                ButtonSP.Enabled = True

            Else

                ButtonSP.Enabled = False

            End If

            ' The flag is only ever set to True here, never cleared, so a True from an earlier run
            ' remains.
            If CheckJalvoNixVersion() > 0 Then

                bJalvoNixInstalled = True

            End If

        Catch ex As Exception

            ' sMsg "1" means the VALNEVIK data error was already reported to the user.
            If sMsg <> "1" Then

                ' Reaching this point means one of the explicit throws above, or an error outside
                ' the per-case Try blocks, ended start-up early.
                writeReport("Main Form - Error: " & ex.Message, -1)

                MsgBox("Main Form - Error: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Loading error")

            End If

            If bLoadAdminProgramm = True Then

                writeReport("Launching Cloud Filer Administration ...", 0)

                Try

                    ' The tool starts from the application's own folder with the "-a" argument. A
                    ' failure to start is ignored, and the form is not closed on this path.
                    System.Diagnostics.Process.Start(Path.Combine(Application.StartupPath, "Cloud Filer Admin.exe"), "-a")

                Catch ex2 As Exception

                End Try

            Else

                ' The close is delayed until after the Finally block and ResumeLayout, so the
                ' layout is resumed before the form goes away.
                bFormCloseAtLoad = True

                writeReport("Application terminated", 0)

            End If

        Finally

            ' Runs on every path: the update picture box is reparented onto btnHelp and drawn in
            ' front of it.
            PictureBoxUpdate.BackColor = Color.Transparent
            PictureBoxUpdate.Visible = True
            PictureBoxUpdate.Parent = btnHelp
            PictureBoxUpdate.BringToFront()


        End Try


        ' The read-only banner and warning appear only for a form that will stay open.
        If sCurrentUserHaveAccess = False And bFormCloseAtLoad = False Then

            TsAccessRight.Text = "***** READ ONLY MODE *****"

            MsgBox("Current user does not have sufficient access right on Document Manager to use this feature", MsgBoxStyle.Critical, "In-Sufficient Access Right")

        End If

        Me.ResumeLayout()

        If bFormCloseAtLoad = True Then

            ' Same Me.Close as the Exit menu item uses.
            Me.Close()

        End If

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns True only when the connection test passes and, if a client code was given, its
    ''' contact id is found. Errors are shown in a message box here, which is why the caller marks
    ''' them as already reported.
    ''' </summary>
    Private Function GetVALNEVIKClientData(ByVal inCLientCode As String) As Boolean

        Dim sClientListingId As String = ""

        ' Stays False, the Boolean default, unless every step completes.
        Dim bStatus As Boolean

        Try


            ' The connection string and configuration variables are loaded before TestConnection,
            ' which depends on them.
            GetMYOBAEDataConnectionString()

            ' getting client list and client information from data management.
            LoadConfigurationVariables()

            If TestConnection() = False Then

                writeReport("Can not connect to VALNEVIK AE database, please check VALNEVIK AE configuration on this machine", -1)

                Throw New Exception("Can not connect to VALNEVIK AE database, please check VALNEVIK AE configuration on this machine")

            End If

            ' get contact listing
            If inCLientCode <> "" Then

                sClientListingId = GetContactID(inCLientCode)

                writeReport("Loading source document from Contact Id..." & sClientListingId, 0)

                ' A client code with no matching contact is treated as an error, not as "no
                ' client".
                If sClientListingId = "" Then

                    writeReport("Can not find client on VALNEVIK AE database, please check VALNEVIK AE client code", -1)

                    Throw New Exception("Can not find client on VALNEVIK AE database, please check VALNEVIK AE client code")

                End If


            End If

            ' The contact details are set before the grid is filled with that contact's documents.
            SetContactDetails(sClientListingId)

            PopulateGridView(sClientListingId)

            bStatus = True

        Catch ex As Exception

            writeReport("GetVALNEVIKClientData - Error: " & ex.Message, -1)

            MsgBox("GetVALNEVIKClientData - Error: " & ex.Message)

            bStatus = False

        End Try

        Return bStatus

    End Function

End Class
