Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

    '<Summary>
    ' MouseDown flag 
    ' </Summary>

    '<Summary>
    ' MouseOutsideTreeView 
    ' </Summary>

    '<Summary>
    ' Display Cloud Component flag 
    ' </Summary>

    '<Summary>
    ' Display Ipad Component flag 
    ' </Summary>

    '<Summary>
    ' Display Iphone Component flag 
    ' </Summary>

    '<Summary>
    ' Display Paper Buster Component flag 
    ' </Summary>

    '<Summary>
    ' Display SCM Component flag 
    ' </Summary>

    '<Summary>
    ' Display SharePoint Component flag 
    ' </Summary>

    '<Summary>
    ' holds path of the selected file that will be copied later on to the other node 
    ' </Summary>

    '<Summary>
    ' check if the file that is currently dragged/selected exists 
    ' </Summary>

    '<Summary>
    ' Represents currently selected zero-based row, (used for color selection for selected row on treeview in an out of tree situation) 
    ' </Summary>

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shows one storage view in FolderTreeView and updates the count labels. An empty argument
    ''' falls back to sDefaultCloudView. Each known view sets its own flag and clears the other
    ''' five, and the drag-drop handler reads those flags to decide where to copy.
    ''' </summary>
    Private Sub SetUpLeftPanelDefaultDisplay(Optional ByVal inCurrentSelectedView As String = "")
        Dim sCloudView As String = ""

        Try

            If inCurrentSelectedView = "" Then
                sCloudView = sDefaultCloudView
            Else
                sCloudView = inCurrentSelectedView
            End If

            '<---------disable update to the UI ---------------->
            TableLayoutPanel1.SuspendLayout()

            '<---------Clear all nodes first ---------------->
            FolderTreeView.Nodes.Clear()

            ' Matching is done on the lower-cased name, so the Case labels must stay lower case.
            ' Any other name clears every flag and the tree and shows zero counts.
            Select Case LCase(sCloudView)

                Case "paper buster"

                    _bDisplayPBView = True
                    _bDisplayIpadView = False
                    _bDisplayIphoneView = False
                    _bDisplayCloudView = False
                    _bDisplaySCMView = False
                    _bDisplaySPView = False

                    '<---------Check if there is a paper buster component present ---------------->
                    If Not oJalvoNixNode Is Nothing Then

                        '<---------Display the paper buster tree view node ---------------->
                        FolderTreeView.Nodes.Add(oJalvoNixNode)

                        '<---------expand Paper Buster tree ---------------->
                        oJalvoNixNode.Expand()
                    Else

                        ' With no prebuilt node, a single text node showing the configured path
                        ' fills the tree so it is not empty. Counting still reads that folder on
                        ' disk.
                        FolderTreeView.Nodes.Add(_PB_FolderPath)

                    End If

                    '<----- utility code ------->
                    btnJalvoNix.Select()
                    btnJalvoNix.BackColor = Color.White

                    SetCurrentViewNumberOfRecords(_PB_FolderPath, sCloudView)

                Case "cloud filer"

                    _bDisplayCloudView = True
                    _bDisplayIpadView = False
                    _bDisplayIphoneView = False
                    _bDisplayPBView = False
                    _bDisplaySCMView = False
                    _bDisplaySPView = False

                    '<---------Check if there is a cloud filer component present ---------------->
                    If Not oCloudNodes Is Nothing Then

                        '<---------Display the cloud filer tree view node ---------------->
                        FolderTreeView.Nodes.Add(oCloudNodes)

                        '<---------expand Cloud tree ---------------->
                        oCloudNodes.Expand()
                    Else

                        FolderTreeView.Nodes.Add(sConfigurationPathFromFile)

                    End If

                    '<----- utility code ------->
                    btnDisplayCloud.Select()
                    btnDisplayCloud.BackColor = Color.White

                    If Not oCloudNodes Is Nothing Then
                        ' The cloud node's FullPath is appended to the portal path. The tablet and
                        ' phone node paths below are used on their own as disk paths. FullPath
                        ' joins node texts with the tree's PathSeparator, a backslash by default.
                        ' Because this is plain joining, CheckDirectory's result must end where
                        ' FullPath can follow directly.
                        SetCurrentViewNumberOfRecords(CheckDirectory(sCloudPortalPath) & oCloudNodes.FullPath, sCloudView)
                    Else
                        SetCurrentViewNumberOfRecords(CheckDirectory(sCloudPortalPath), sCloudView)
                    End If

                Case "tablet device"

                    _bDisplayIpadView = True
                    _bDisplayCloudView = False
                    _bDisplayIphoneView = False
                    _bDisplayPBView = False
                    _bDisplaySCMView = False
                    _bDisplaySPView = False

                    '<---------Check if there is a ipad component present ---------------->
                    If Not oTabletNodes Is Nothing Then

                        '<---------Display the ipad tree view node ---------------->
                        FolderTreeView.Nodes.Add(oTabletNodes)

                        '<---------expand Ipad tree ---------------->
                        oTabletNodes.Expand()
                    Else

                        FolderTreeView.Nodes.Add(sMobileDevicePathFromFile)

                    End If

                    '<----- utility code ------->
                    btnDisplayIpadView.Select()
                    btnDisplayIpadView.BackColor = Color.White

                    If Not oTabletNodes Is Nothing Then
                        ' For the tablet and phone views the root node text must be a full disk
                        ' path, or the totals come out as 0.
                        SetCurrentViewNumberOfRecords(oTabletNodes.FullPath, sCloudView)
                    Else
                        SetCurrentViewNumberOfRecords(CheckDirectory(sMobileDevicePathFromFile), sCloudView)
                    End If


                Case "phone device"

                    _bDisplayIphoneView = True
                    _bDisplayCloudView = False
                    _bDisplayIpadView = False
                    _bDisplayPBView = False
                    _bDisplaySCMView = False
                    _bDisplaySPView = False

                    '<---------Check if there is a iphone component present ---------------->
                    If Not oPhoneNode Is Nothing Then

                        '<---------Display the iphone tree view node ---------------->
                        FolderTreeView.Nodes.Add(oPhoneNode)

                        '<---------expand Iphone tree ---------------->
                        oPhoneNode.Expand()
                    Else

                        FolderTreeView.Nodes.Add(sPhoneDevicePathFromFile)

                    End If

                    '<----- utility code ------->
                    btnIphone.Select()
                    btnIphone.BackColor = Color.White

                    If Not oPhoneNode Is Nothing Then
                        SetCurrentViewNumberOfRecords(oPhoneNode.FullPath, sCloudView)
                    Else
                        SetCurrentViewNumberOfRecords(CheckDirectory(sPhoneDevicePathFromFile), sCloudView)
                    End If

                    '----------------------------------------------------------------
                    '           SCM Component Case Start
                    '----------------------------------------------------------------

                Case "scm"

                    _bDisplaySCMView = True
                    _bDisplayCloudView = False
                    _bDisplayIpadView = False
                    _bDisplayPBView = False
                    _bDisplayIphoneView = False
                    _bDisplaySPView = False

                    '<---------Check if there is a SCM component present ---------------->
                    If Not oSCMNodes Is Nothing Then

                        '<---------Display the SCM tree view node ---------------->
                        FolderTreeView.Nodes.Add(oSCMNodes)

                        '<---------expand SCM tree ---------------->
                        oSCMNodes.Expand()
                    Else

                        ' "Dashboard" and "Documents" are only display text. Counting them passes
                        ' the bare name to Directory.Exists, which resolves it against the current
                        ' working directory and gives 0 when no such folder exists there.
                        FolderTreeView.Nodes.Add("Dashboard")

                    End If

                    '<----- utility code ------->
                    ButtonSCM.Select()
                    ButtonSCM.BackColor = Color.White

                    If Not oSCMNodes Is Nothing Then
                        SetCurrentViewNumberOfRecords(oSCMNodes.FullPath, sCloudView)
                    Else
                        SetCurrentViewNumberOfRecords("Dashboard", sCloudView)
                    End If

                    '----------------------------------------------------------------
                    '           SCM Component Case End
                    '----------------------------------------------------------------


                    '----------------------------------------------------------------
                    '           SharePoint Component Case Start
                    '----------------------------------------------------------------

                Case "sharepoint"

                    _bDisplaySPView = True
                    _bDisplayCloudView = False
                    _bDisplayIpadView = False
                    _bDisplayPBView = False
                    _bDisplayIphoneView = False
                    _bDisplaySCMView = False

                    '<---------Check if there is a SharePoint component present ---------------->
                    If Not oSPNode Is Nothing Then

                        '<---------Display the SharePoint tree view node ---------------->
                        FolderTreeView.Nodes.Add(oSPNode)

                        '<---------expand SharePoint tree ---------------->
                        oSPNode.Expand()
                    Else

                        FolderTreeView.Nodes.Add("Documents")

                    End If

                    '<----- utility code ------->
                    ButtonSP.Select()
                    ButtonSP.BackColor = Color.White

                    If Not oSPNode Is Nothing Then
                        SetCurrentViewNumberOfRecords(oSPNode.FullPath, sCloudView)
                    Else
                        SetCurrentViewNumberOfRecords("Documents", sCloudView)
                    End If

                    '----------------------------------------------------------------
                    '           SharePoint Component Case End
                    '----------------------------------------------------------------

                Case Else

                    _bDisplayCloudView = False
                    _bDisplayIpadView = False
                    _bDisplayIphoneView = False
                    _bDisplayPBView = False
                    _bDisplaySCMView = False
                    _bDisplaySPView = False

                    FolderTreeView.Nodes.Clear()

                    lblCurrentView.Text = sDefaultCloudView

                    lblNumberOfDocument.Text = String.Format("Files(s): {0}", 0)
                    lblNumberOfFolders.Text = String.Format("Folder(s): {0}", 0)

            End Select

            '<---------Enable update to the UI ------------>
            TableLayoutPanel1.ResumeLayout()

        Catch ex As Exception
            ' Errors are logged and shown, and the method returns without rethrowing.
            TableLayoutPanel1.ResumeLayout()
            Call writeReport("SetUpLeftPanelDefaultDisplay - Error: " & ex.Message, Level.Error)
            MsgBox(ex.Message)

            Exit Sub
        End Try

    End Sub

    '--------------------------------------------------
    '   Application Utility 
    '-------------------------------------------------

    'Developer Refresh menu item
    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click

        ' RefreshApplication handles its own exceptions. This Catch only puts the cursor back if
        ' the status update or the call itself throws.
        Try

            '<----- Set Status bar info ------->
            Call SetStatusLabel("Optimizing component... please wait!")

            Call RefreshApplication()

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds both tree views, and for the directory integration the client list, from scratch
    ''' through InitiateForm while keeping the user's place. The selected client and the expanded
    ''' first-level folders of each tree are saved by FullPath before clearing and applied again
    ''' afterwards. Every exception is caught, logged and shown to the user.
    ''' </summary>
    Private Sub RefreshApplication()

        Dim arrListOfExpandedDirectory As New ArrayList()
        Dim arrExpandedPortalPath As New ArrayList()
        Dim childNodes As TreeNode

        Try
            Me.Cursor = Cursors.WaitCursor

            '<----- Set Status bar info ------->
            Call SetStatusLabel("Optimizing component... please wait!")
            Call writeReport("Optimizing component... please wait!", Level.Info)


            '<----- Copy current selected Client ------->
            If Not Me.ComboBoxClientList.SelectedItem Is Nothing Then
                ' The client has to be captured here, before the combo box is cleared below,
                ' because clearing drops the selection.
                sSelectedClientOnTheList = Trim(Me.ComboBoxClientList.SelectedItem)
            Else
                sSelectedClientOnTheList = ""
            End If
            '<----- Set Preview Window to obscured  ------->
            Call ClearPreviewWindow("")

            '<---------clear rich text dialog ------------>
            Call ClearPreviewRichTextBox()

            '<--------reset flags ----------->
            Call ResetErrorFlag()

            '<------------store the state of current expanded folder ------------------->
            Dim oRootNode As TreeNode = FolderTreeView.TopNode

            ' Only direct children of TopNode are recorded, and only by FullPath. Restoring works
            ' only when the rebuilt tree has the same node texts under the same parents.
            If Not oRootNode Is Nothing Then

                For Each childNodes In oRootNode.Nodes
                    If Not childNodes.Parent Is Nothing AndAlso childNodes.FullPath <> childNodes.Parent.FullPath AndAlso childNodes.IsExpanded Then
                        '<------------this was expanded ------------------->
                        arrListOfExpandedDirectory.Add(childNodes.FullPath)
                    End If
                Next
            End If

            childNodes = Nothing
            oRootNode = Nothing


            oRootNode = DocumentDataTreeView.TopNode

            If Not oRootNode Is Nothing Then

                For Each childNodes In oRootNode.Nodes
                    If Not childNodes.Parent Is Nothing AndAlso childNodes.FullPath <> childNodes.Parent.FullPath AndAlso childNodes.IsExpanded Then
                        '<------------this was expanded ------------------->
                        arrExpandedPortalPath.Add(childNodes.FullPath)
                    End If
                Next
            End If

            childNodes = Nothing
            '------------------------------------------------------------------------------------------

            '<-----------clean off treeview -------------->
            FolderTreeView.Nodes.Clear()
            Call EnableDisableTreeView(True)

            ' Only the "Directory Structure" integration clears and later restores the client
            ' list. Other integration types keep the current items and selection.
            If sIntegrationType = "Directory Structure" Then
                '<-----------clean off combobox -------------->
                ComboBoxClientList.SelectedIndex = -1
                ComboBoxClientList.Items.Clear()
            End If

            '<-----------clean off treeview -------------->
            DocumentDataTreeView.Nodes.Clear()

            '<----- clean off tool tip ---->
            sTooltipText = ""

            '<----- Reset the selected cell ---->
            oRowIndexSelected = -1

            Call writeReport("Registering required component... please wait!", Level.Info)

            '<-----------Run component again -------------->
            Call InitiateForm()


            ' This runs before the saved expansion state is applied below, so any nodes it adds to
            ' the trees are covered by that pass.
            If sIntegrationType = "Directory Structure" Then
                '<-----------Restore the last selected client from the list  -------------->
                If sSelectedClientOnTheList <> "" Then
                    ' A failure to reselect the saved client is ignored, so the client's documents
                    ' are still loaded by name on the next line.
                    Try
                        Me.ComboBoxClientList.SelectedItem = sSelectedClientOnTheList
                    Catch nullRefe As Exception
                    End Try

                    Call DisplaySelectedClientDocument(sSelectedClientOnTheList)
                End If
            End If

            ' After every rebuild the Undo menu item follows bUndoFileIsEmpty.
            If bUndoFileIsEmpty Then
                Me.UToolStripMenuItem.Enabled = False
            Else
                Me.UToolStripMenuItem.Enabled = True
            End If

            oRootNode = FolderTreeView.TopNode

            If Not oRootNode Is Nothing Then

                If arrListOfExpandedDirectory.Count > 0 Then

                    For Each sExpandedDir As String In arrListOfExpandedDirectory
                        '<------------loop through current top nodes list and reset the previously saved directory ---------------->


                        For Each childNodes In oRootNode.Nodes

                            If childNodes.FullPath = sExpandedDir Then
                                ' ExpandAll opens every level under a saved folder, not only the
                                ' depth that was open before.
                                childNodes.ExpandAll()
                            Else
                                If childNodes.Parent Is Nothing Then
                                    '<------------this is a root ------------------>
                                    childNodes.Expand()
                                End If
                            End If
                        Next
                    Next
                End If

                childNodes = Nothing
            End If

            oRootNode = Nothing

            '------------------------------------------------------------------------------------------

            oRootNode = DocumentDataTreeView.TopNode

            If Not oRootNode Is Nothing Then

                If arrExpandedPortalPath.Count > 0 Then

                    For Each sExpandedDir As String In arrExpandedPortalPath
                        '<------------loop through current top nodes list and reset the previously saved directory ---------------->


                        For Each childNodes In oRootNode.Nodes

                            If childNodes.FullPath = sExpandedDir Then
                                childNodes.ExpandAll()
                            Else
                                If childNodes.Parent Is Nothing Then
                                    '<------------this is a root ------------------>
                                    childNodes.Expand()
                                End If
                            End If
                        Next
                    Next
                End If

                childNodes = Nothing

            End If

            '<----- Set Status bar info ------->
            Call SetStatusLabel("All records refreshed")
            Call writeReport("All records refreshed", Level.Info)

            Me.Cursor = Cursors.Default
            Exit Sub

        Catch ex As Exception
            ' Errors here are written to the console and the log and shown to the user. The
            ' status bar keeps its last text.
            Console.WriteLine(ex.Message)
            Me.Cursor = Cursors.Default
            Call writeReport("RefreshApplication - Error: " & ex.Message, Level.Error)
            MsgBox(ex.Message)

        End Try

    End Sub

    '---------------------------------------------------------------
    '   Event handlers for the top toolbar buttons 
    '---------------------------------------------------------------

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        AboutFolderMate.ShowDialog()
    End Sub

    Private Sub btnPortalURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPortalURL.Click

        If MsgBox("Click OK button to launch\open your default browser" & vbNewLine & "Continue?", vbOKCancel, "Open URL") = vbOK Then
            ' The shell opens the URL in the default browser. Nothing opens on Cancel.
            DisplayFileProperties(GetWebSiteUrl(_sPortalURL), "open")
        End If

    End Sub

    ''' <summary>
    ''' Enabled and AllowDrop are always switched together, so a disabled tree never accepts drops.
    ''' </summary>
    Private Sub EnableDisableTreeView(ByVal inStatus As Boolean)

        FolderTreeView.Enabled = inStatus
        FolderTreeView.AllowDrop = inStatus

    End Sub

#Region "Changing Views Event"

    '<--------------------------------------------------------------------------------------->
    '   These functions help to change the views from the tree view in Paper Buster 
    '   Component 
    '<--------------------------------------------------------------------------------------->

    Private Sub btnJalvoNix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJalvoNix.Click

        '< ------------Check if there is a Paper Buster type set --------------->
        If _PB_Type = "" Then
            ' With no Paper Buster type set, the type dialog is offered and the form is rebuilt
            ' only on OK. The Else branch relies on oJalvoNixNode being set whenever _PB_Type
            ' is not empty, because Nodes.Add and Expand fail on Nothing.
            If JalvoNixTypeDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call RefreshApplication()
            End If
        Else
            '<---------disable update to the UI ---------------->
            TableLayoutPanel1.SuspendLayout()
            '<--------------------------------------------------------------------------------------->
            '   Check if a Paper Buster tool bar button, has been click 
            '<--------------------------------------------------------------------------------------->	
            _bDisplayPBView = True
            ' Only the four flags read by the drag-drop handler are reset here. The SCM and
            ' SharePoint flags keep their values.
            _bDisplayCloudView = False
            _bDisplayIphoneView = False
            _bDisplayIpadView = False

            '<--------------------------------------------------------------------------------------->
            '   Handles right panel view if the Paper Buster tool bar button has been click 
            '<--------------------------------------------------------------------------------------->
            btnJalvoNix.BackColor = Color.White

            '<--------------------------------------------------------------------------------------->
            '   Clear Paper Buster View if the Paper Buster tool bar button has been click 
            '<--------------------------------------------------------------------------------------->
            FolderTreeView.Nodes.Clear()

            '<--------------------------------------------------------------------------------------->
            '   Display the root level of the Paper Buster folder
            '<--------------------------------------------------------------------------------------->
            FolderTreeView.Nodes.Add(oJalvoNixNode)

            '<--------------------------------------------------------------------------------------->
            '   expand the oJalvoNixNode
            '<--------------------------------------------------------------------------------------->
            oJalvoNixNode.Expand()

            '<--------------------------------------------------------------------------------------->
            '   update the current display for the tree view 
            '<--------------------------------------------------------------------------------------->
            SetCurrentViewNumberOfRecords(_PB_FolderPath, "Paper Buster")
            sCurrentViewDisplay = "Paper Buster"

            '<---------Enable update to the UI ------------>
            TableLayoutPanel1.Refresh()
            TableLayoutPanel1.ResumeLayout()

        End If

    End Sub

#End Region

    ''' <summary>
    ''' The Tools menu item is hidden before the dialog and is not shown again here. On OK the
    ''' access-right label is blanked and everything is rebuilt so the new options apply.
    ''' </summary>
    Private Sub UserSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserSettingsToolStripMenuItem.Click
        '<--------------------------------------------------------------------------------------->
        '   toolstripmenu item set to invisible
        '<--------------------------------------------------------------------------------------->
        ToolsToolStripMenuItem.Visible = False

        '<----- Set Status bar info ------->
        Call SetStatusLabel("User option setup .....")

        If UserOptionsDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TsAccessRight.Text = ""

            Call RefreshApplication()
        End If
    End Sub

    ''' <summary>
    ''' The rebuild runs only on OK, so Cancel leaves the current view as it is.
    ''' </summary>
    Private Sub JalvoNixFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JalvoNixFolderToolStripMenuItem.Click

        '< ------------Check if there is a Paper Buster type set --------------->
        If JalvoNixTypeDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            '<----- Set Status bar info ------->
            Call SetStatusLabel("Updating current view ..... please wait!")

            Call RefreshApplication()
        End If

    End Sub


    ''' <summary>
    ''' Resets the folder and file totals and recomputes them, from disk by default or from the
    ''' nodes under inRootNode. A path that does not exist, or a Nothing node, gives zero for both.
    ''' Errors are logged and rethrown as a new Exception that carries only the message, with no
    ''' inner exception.
    ''' </summary>
    Private Sub SetCurrentViewNumberOfRecords(ByVal inRootPath As String, ByVal inCurrentView As String, Optional ByVal CountTreeNodeInstead As Boolean = False, Optional ByVal inRootNode As TreeNode = Nothing)

        Try

            iNumberOfLoadedDoc = 0
            iNumberOfLoadedFolder = 0

            '<---true counts the tree node (visible folder and files on the treeview) ---->
            '<---false counts the visible\invisible file and folder on the actual directory-->
            If CountTreeNodeInstead = False Then

                '< ------------------------- Count directory present on the physical folder-->

                If Directory.Exists(inRootPath) Then

                    '<------- count reset folder ------------->
                    GetNumberOfCurrentDirectoryCount(inRootPath)

                    ' Only files directly in inRootPath are counted, minus .url files. For
                    ' example, a root with 5 files, 2 of them ending in .url, shows "Files(s): 3".
                    ' When bAlwaysShowFiles is False the file count stays 0.
                    If bAlwaysShowFiles Then

                        '<------- include the count that contains doc to the top node ------------------>
                        Dim DirectoryInfoInRootNode As New DirectoryInfo(inRootPath)
                        Dim FileInfoInRoot As FileInfo() = DirectoryInfoInRootNode.GetFiles()

                        '<------ add the file \folder that was hidden from the count --------------->
                        Dim arrAddHiddenFileCount = (From eachFiles As FileInfo In FileInfoInRoot _
                                           Where eachFiles.Name Like "*.url"
                                           Select eachFiles).ToArray()

                        '<------- intermediate function to add file count on the treeview only ---->
                        iNumberOfLoadedDoc = iNumberOfLoadedDoc + (DirectoryInfoInRootNode.GetFiles.Count - arrAddHiddenFileCount.Length)

                    End If

                Else

                    '<------- reset the ui ------------->
                    iNumberOfLoadedDoc = 0
                    iNumberOfLoadedFolder = 0

                End If

            ElseIf CountTreeNodeInstead = True Then

                ' In tree mode, folders are the direct children of inRootNode and files are every
                ' descendant of those children, nested folder nodes included. For example,
                ' children A (3 leaf nodes) and B (none) give Folder(s): 2 and Files(s): 3.
                If Not inRootNode Is Nothing Then
                    '<----------------------------Count actual folder present on the treeview -------------------->

                    '<----- update form labels ------->
                    iNumberOfLoadedFolder = inRootNode.GetNodeCount(False)

                    If bAlwaysShowFiles Then
                        '<------- loop through each child node to add the file count. just like the previous function ------------>
                        For Each childnodes As TreeNode In inRootNode.Nodes
                            iNumberOfLoadedDoc = iNumberOfLoadedDoc + childnodes.GetNodeCount(True)
                        Next
                    End If
                Else
                    '<------- reset the ui ------------->
                    iNumberOfLoadedDoc = 0
                    iNumberOfLoadedFolder = 0
                End If
            End If

            '<----- update form labels ------->
            lblCurrentView.Text = inCurrentView
            ' The labels are rebuilt with fixed prefixes on every call, so any earlier text in
            ' them is dropped.
            lblNumberOfDocument.Text = String.Format("Files(s): {0}", iNumberOfLoadedDoc)
            lblNumberOfFolders.Text = String.Format("Folder(s): {0}", iNumberOfLoadedFolder)

        Catch ex As Exception

            Call writeReport("SetCurrentViewNumberOfRecords - Error: " & ex.Message, Level.Error)
            Throw New Exception("SetCurrentViewNumberOfRecords - Error: " & ex.Message)

        End Try

    End Sub

#End Region

#Region "Utility"

    ''' <summary>
    ''' Like the Paper Buster button, this relies on oPhoneNode having been built. Its FullPath is
    ''' also used as the disk path for counting. This handler has no Catch, so an error from the
    ''' count is not handled here.
    ''' </summary>
    Private Sub btnIphone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIphone.Click


        '<---------disable update to the UI ---------------->
        TableLayoutPanel1.SuspendLayout()

        '<--------------------------------------------------------------------------------------->
        '   Check if a iPhone tool bar button, has been click 
        '<--------------------------------------------------------------------------------------->	
        _bDisplayIphoneView = True
        _bDisplayCloudView = False
        _bDisplayPBView = False
        _bDisplayIpadView = False

        '<--------------------------------------------------------------------------------------->
        '   Handles right panel view if the iPhone tool bar button has been click 
        '<--------------------------------------------------------------------------------------->
        btnIphone.BackColor = Color.White

        '<--------------------------------------------------------------------------------------->
        '   Clear iPhone View if the iPhone tool bar button has been click 
        '<--------------------------------------------------------------------------------------->
        FolderTreeView.Nodes.Clear()

        '<--------------------------------------------------------------------------------------->
        '   Display the root level of the iPhone folder
        '<--------------------------------------------------------------------------------------->
        FolderTreeView.Nodes.Add(oPhoneNode)

        '<--------------------------------------------------------------------------------------->
        '   expand the oPhoneNode
        '<--------------------------------------------------------------------------------------->
        oPhoneNode.Expand()

        '<--------------------------------------------------------------------------------------->
        '   update the current display for the tree view 
        '<--------------------------------------------------------------------------------------->
        SetCurrentViewNumberOfRecords(oPhoneNode.FullPath, "Phone Device")
        sCurrentViewDisplay = "Phone Device"

        '<---------Enable update to the UI ------------>
        TableLayoutPanel1.Refresh()
        TableLayoutPanel1.ResumeLayout()

    End Sub


    '<---Start: Mouse Over Function ------------------------>
    Private Sub PictureBoxClientDetails_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxClientDetails.MouseClick
        ' Each click flips ShowAlways, and the tip is shown for 10000 ms, 10 seconds. With no
        ' client text, RemoveAll clears every tip on this ToolTip.
        If Not sTooltipText = "" Then
            ToolTipClientDetails.UseAnimation = True
            If ToolTipClientDetails.ShowAlways = True Then
                ToolTipClientDetails.ShowAlways = False
            Else
                ToolTipClientDetails.ShowAlways = True
            End If

            ToolTipClientDetails.Show(sTooltipText, PictureBoxClientDetails, PictureBoxClientDetails.Width, PictureBoxClientDetails.Height, 10000)
        Else
            ToolTipClientDetails.RemoveAll()
        End If

    End Sub

    ''' <summary>
    ''' Hovering shows the same tip for 10 seconds without flipping ShowAlways.
    ''' </summary>
    Private Sub PictureBoxClientDetails_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClientDetails.MouseHover
        If Not sTooltipText = "" Then
            ToolTipClientDetails.UseAnimation = True
            ToolTipClientDetails.Show(sTooltipText, PictureBoxClientDetails, PictureBoxClientDetails.Width, PictureBoxClientDetails.Height, 10000)
        Else
            ToolTipClientDetails.RemoveAll()
        End If
    End Sub
    '<---End: Mouse Over Function ------------------------>

#End Region

#Region "Tree View events"

    ''' <summary>
    ''' Copying ImageIndex into SelectedImageIndex keeps the node's own icon when it is selected,
    ''' instead of the tree's selected-image icon.
    ''' </summary>
    Private Sub DocumentDataTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles DocumentDataTreeView.AfterSelect

        '<--- Range Check ---->
        '<-------------------------------------------------------------------------------------------->
        'DONT EVER DISPLAY OVERLAY icon on the treeview.. so this solves this!
        '<-------------------------------------------------------------------------------------------->
        e.Node.SelectedImageIndex = e.Node.ImageIndex

    End Sub

    ' ondrag drop handler
    Private Sub DocumentDataTreeView_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DocumentDataTreeView.DragDrop


        e.Effect = DragDropEffects.Copy

        Try
            If MsgBox("Copy the selected file?", MsgBoxStyle.YesNo, "Copy file") = MsgBoxResult.Yes Then

                ' File.Exists also returns False for an empty or Nothing path. So a drop with no
                ' recorded source file goes to the error branch, and its exception is caught below
                ' and shown to the user.
                If File.Exists(_sSelectedFileToCopy) Then

                    Dim oFileToCopy As New IO.FileInfo(_sSelectedFileToCopy)

                    ' DragEventArgs.X and Y are screen coordinates, so they must be turned into
                    ' client coordinates before GetNodeAt can find the node.
                    Dim oPoint As Point = DocumentDataTreeView.PointToClient(New Point(e.X, e.Y))
                    Dim oNode As TreeNode = DocumentDataTreeView.GetNodeAt(oPoint)

                    If Not oNode Is Nothing Then

                        ' The copy target is picked by the first true flag, in the order cloud,
                        ' tablet, Paper Buster, phone. The SCM and SharePoint views have no branch
                        ' here, so a drop while either is shown copies nothing.
                        If _bDisplayCloudView Then

                            If Directory.Exists(CheckDirectory(oNode.FullPath)) Then
                                ' FileInfo.CopyTo with only a path never overwrites. If a file of
                                ' the same name is already in the target, it throws IOException.
                                ' The outer Catch shows that as a message, and WriteUndoList on
                                ' the next line is then skipped, so the undo list only records
                                ' copies that really happened.
                                oFileToCopy.CopyTo(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                                Call WriteUndoList(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                            End If

                        ElseIf _bDisplayIpadView Then

                            If Directory.Exists(CheckDirectory(oNode.FullPath)) Then
                                oFileToCopy.CopyTo(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                                Call WriteUndoList(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                            End If


                        ElseIf _bDisplayPBView Then

                            ' In the Paper Buster view the node under the cursor is ignored. The
                            ' file always goes into the root Paper Buster folder.
                            If Directory.Exists(CheckDirectory(_PB_FolderPath)) Then
                                oFileToCopy.CopyTo(CheckDirectory(_PB_FolderPath) & oFileToCopy.Name)
                                Call WriteUndoList(CheckDirectory(_PB_FolderPath) & oFileToCopy.Name)
                            End If

                        ElseIf _bDisplayIphoneView Then

                            If Directory.Exists(CheckDirectory(oNode.FullPath)) Then
                                oFileToCopy.CopyTo(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                                Call WriteUndoList(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                            End If

                        End If
                    Else
                        ' A drop on empty space falls back to the first visible node as the
                        ' target.
                        oNode = DocumentDataTreeView.TopNode

                        If _bDisplayCloudView Then

                            If Directory.Exists(CheckDirectory(oNode.FullPath)) Then
                                oFileToCopy.CopyTo(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                                Call WriteUndoList(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                            End If

                        ElseIf _bDisplayIpadView Then

                            If Directory.Exists(CheckDirectory(oNode.FullPath)) Then
                                oFileToCopy.CopyTo(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                                Call WriteUndoList(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                            End If


                        ElseIf _bDisplayPBView Then

                            If Directory.Exists(CheckDirectory(_PB_FolderPath)) Then
                                oFileToCopy.CopyTo(CheckDirectory(_PB_FolderPath) & oFileToCopy.Name)
                                Call WriteUndoList(CheckDirectory(_PB_FolderPath) & oFileToCopy.Name)
                            End If

                        ElseIf _bDisplayIphoneView Then

                            If Directory.Exists(CheckDirectory(oNode.FullPath)) Then
                                oFileToCopy.CopyTo(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                                Call WriteUndoList(CheckDirectory(oNode.FullPath) & oFileToCopy.Name)
                            End If

                        End If
                    End If

                    '<--- whether or not the node was selected clicked, select that destination and expand it so the file become visible for the user! -- >
                    For Each findExpandNode As TreeNode In DocumentDataTreeView.TopNode.Nodes
                        ' Only the first-level nodes under TopNode are compared, so a deeper
                        ' target is not re-expanded here. ExpandAll opens every level below a
                        ' matching node.
                        If findExpandNode.FullPath = oNode.FullPath Then
                            findExpandNode.ExpandAll()
                        End If
                    Next
                    '<--- End expand search --->

                    '<---  Hide the ToolTip. --->
                    ToolTipSelectedNode.Hide(Me)
                    sSelectedFileCurrentlyDragged = ""
                    ' This flag must be cleared before RefreshApplication below, because the
                    ' rebuild enables the Undo menu item from it.
                    bUndoFileIsEmpty = False

                    '<------- refreshing the component because of the new insertion in destination node ------- >
                    RefreshApplication()
                Else
                    Call writeReport("DocumentDataTreeView_DragDrop - Error: There is a problem with the file you trying to copy Please make sure the file exists and you have access to it and try again", Level.Error)
                    Throw New Exception("There is a problem with the file you trying to copy" & vbNewLine & "Please make sure the file exists and you have access to it and try again")
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' This runs again and again while dragging. It clears the upper tree's selection and selects
    ''' the hovered node, so the user sees the drop target. The tip sits 10 px right of and, one row
    ''' high, 10 px above the cursor: under Mono a tip under the pointer would take the drop.
    ''' </summary>
    Private Sub DocumentDataTreeView_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DocumentDataTreeView.DragOver
        Try
            '<----- Clear item in the top tree ---->
            FolderTreeView.SelectedNode = Nothing


            e.Effect = DragDropEffects.Copy

            ' Cursor.Position is in screen coordinates, so it is turned into tree coordinates
            ' before GetNodeAt.
            Dim oPoint As Point = DocumentDataTreeView.PointToClient(Cursor.Position)
            Dim oNode As TreeNode
            oNode = DocumentDataTreeView.GetNodeAt(oPoint)


            If Not oNode Is Nothing Then
                DocumentDataTreeView.SelectedNode = oNode

                ' This holds the hovered target's text, not the dragged file. The file to copy
                ' comes from _sSelectedFileToCopy.
                sSelectedFileCurrentlyDragged = oNode.Text

                ToolTipSelectedNode.ShowAlways = True
                ToolTipSelectedNode.Show(sSelectedFileCurrentlyDragged, DocumentDataTreeView, DocumentDataTreeView.PointToClient(Cursor.Position).X + 10, DocumentDataTreeView.PointToClient(Cursor.Position).Y - 10 - DocumentDataTreeView.ItemHeight, 10000)
            End If

        Catch ex As Exception
            Call writeReport("DocumentDataTreeView - Error: " & ex.Message, Level.Error)
            MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing on an empty tree. A click off any node clears the selection and sets
    ''' _bMouseOutsideTreeView. A left click on a node arms a drag only while _bFileNotExists is
    ''' False. Any other click resets the status bar and sets oRowIndexSelected to -1, meaning no
    ''' row selected. Exceptions are swallowed.
    ''' </summary>
    Private Sub DocumentDataTreeView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DocumentDataTreeView.MouseDown
        '<------------------------------------- >begin drag action
        '<----- On documentRootNode Mouse Down ---->
        Try

            If DocumentDataTreeView.Nodes.Count > 0 Then

                Dim DocumentDataNode As TreeNode = DocumentDataTreeView.GetNodeAt(e.Location)

                '<----- reset flag to false ---->
                _bMouseOutsideTreeView = False

                If DocumentDataNode IsNot Nothing Then

                    '<----- Set Status bar info ------->
                    If e.Button = MouseButtons.Left And _bFileNotExists = False Then
                        ' The node text is recorded so the tooltip and the drop handler can show
                        ' what is being dragged.
                        _bMouseDown = True
                        '<----------------------------------Retrieve file to copy----------------------------------------------------->
                        sSelectedFileCurrentlyDragged = DocumentDataNode.Text

                    Else
                        '<----- Status bar ready - // user feed back  ------->
                        Call SetStatusLabel("Ready")

                        _bMouseDown = False

                        '<--------------------------------------------------------------------------------------->
                        '   Reset the oRowIndexSelected variable to its original state... 
                        '<--------------------------------------------------------------------------------------->
                        oRowIndexSelected = -1
                    End If

                Else
                    DocumentDataTreeView.SelectedNode = Nothing
                    _bMouseOutsideTreeView = True
                End If

            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' The drag starts here, from the client's document tree: the destination tree's DragDrop
    ''' files _sSelectedFileToCopy, the document dragged (in a directory structure; else the one
    ''' last clicked).
    ''' </summary>
    Private Sub DocumentDataTreeView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles DocumentDataTreeView.ItemDrag
        If sIntegrationType = "Directory Structure" Then _sSelectedFileToCopy = e.Item.FullPath : _sSelectedFilenameToCopy = New IO.FileInfo(e.Item.FullPath).Name
        DocumentDataTreeView.DoDragDrop(e.Item, DragDropEffects.Copy)
    End Sub

#End Region

End Class
