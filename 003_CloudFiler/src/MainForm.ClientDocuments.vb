' Loads the document views for the client picked in ComboBoxClientList and starts copy drags from
' the folder tree. DisplaySelectedClientDocument clears the trees and preview windows and builds a
' root folder node. It builds that node either from the configured client folder or from a row
' found over ODBC, then fills the cloud, SCM and SharePoint panels, or hands off to another
' source, depending on sIntegrationType. Form-level fields such as sDMClientCodeToSearch,
' sTooltipText, oSCMNodes, oSPNode and sParam carry results from the database step into the
' integration step and on to other methods, so that order matters. FolderTreeView_ItemDrag records
' the dragged path in _sSelectedFileToCopy for the drop target.
Imports System.IO
Imports System.Xml
Imports System.Text.RegularExpressions
Imports System.Data.Odbc

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Display Client Document"

    ''' <summary>
    ''' Takes the search value as Object and reads it as a string. It rebuilds every view in a fixed
    ''' order: reset, build the root node, then branch on integration type. Any exception disables
    ''' the trees and is rethrown with the method name, so callers must handle it.
    ''' </summary>
    Private Sub DisplaySelectedClientDocument(ByVal oSearchFolder As Object)
        Dim sFieldCollection() As String
        Dim sInfoCollection() As String

        ' The Finally block puts the default cursor back on both success and error.
        Cursor = Cursors.WaitCursor

        Dim iIndex As Integer = 0
        Dim sDataField As String = ""
        Dim iCount As Integer
        Dim iTabIndexControl As Integer
        Dim iImageIndex As Integer

        Dim sinfoDetail As DirectoryInfo

        Dim oDocTopRootNode As TreeNode

        Dim oDocChildNodes As TreeNode

        Dim sFolderToCopyFrom As String
        Dim sFolderToCopyFromSource As String

        Dim sWhere As String
        Dim sSelectData As String = ""
        ' Starts True and is cleared when _useCFPath is off or the CFPath query fails. A False
        ' value makes the root node come from the selected values as folder names instead of from
        ' the CFPath column.
        Dim bHasCloudFolder As Boolean = True

        sFolderToCopyFrom = ""
        Dim bFoundFolderSource As Boolean = False

        ' Stays Nothing unless a branch below builds it. The Directory Structure case does nothing
        ' at all, not even re-enabling the trees, while it is Nothing.
        oDocTopRootNode = Nothing
        Dim sDMClientCode As String = ""

        Try

            ' do some preparation for the likely 'loading' holdup
            ' first off, delete the junk
            SetStatusLabel("Optimizing earching... please wait!")

            ' The search value is one string that may hold several entries separated by ";". The
            ' VALNEVIK_DM branch splits it on ";" and the SharePoint branch on "/", "\" and ";".
            sFolderToCopyFromSource = oSearchFolder

            writeReport("Re-targeting new record ...")

            SetStatusLabel("Re-targeting new record ...... please wait!")
            DocumentDataTreeView.Nodes.Clear()

            writeReport("Clearing all preview windows ...")

            SetStatusLabel("Clearing all preview windows ...")
            FolderTreeView.Nodes.Clear() ' The ROOT view

            ' Add the configuration path as the root path
            oCloudNodes = New TreeNode(sConfigurationPathFromFile)
            oSCMNodes = New TreeNode("Dashboard")

            ' Reset this flag to make sure towards the end of the sub the Dashboard object can be added to the treeview
            bFirstTimeLoad = False

            ClearPreviewWindow("")
            ClearPreviewRichTextBox()
            ResetErrorFlag()
            SetStatusLabel("Creating new preview windows ...")

            writeReport("Creating new preview window ...")

            CreateNewPictureBox("")

            SetStatusLabel("Enabling new preview windows ...")

            writeReport("Enabling preview window ...")
            ' The trees stay disabled while loading. In this method the only call that turns them
            ' back on is at the end of the Directory Structure case.
            EnableDisableTreeView(False)

            ' Folder-list branch: both settings must match. If the folder list is on but the
            ' client folder path is missing, neither this branch nor the database branch runs, and
            ' the root node stays Nothing.
            If _AlwaysUseFolderList = "1" And sIntegrationType = "Directory Structure" Then
                SetStatusLabel("Optimising search using folder listing ... please wait!")
                writeReport("Always using the folder list: True")
                ' Check if the cloud path is configured
                If Directory.Exists(sClientFolderPathFromFile) Then
                    writeReport("Cloud path is exists ...")
                    SetStatusLabel("Cloud path is exists ...")
                    iNumberOfLoadedDoc = 0
                    iNumberOfLoadedFolder = 0

                    ' The root text is the CheckDirectory result joined to the search value, and
                    ' the node Name is the bare value. For example, if CheckDirectory gives
                    ' "C:\Clients\" and the value is "AC01", the text is "C:\Clients\AC01" and the
                    ' Name is "AC01".
                    oDocTopRootNode = New TreeNode(CheckDirectory(sClientFolderPathFromFile) & sFolderToCopyFromSource)
                    oDocTopRootNode.Name = sFolderToCopyFromSource

                    SetStatusLabel("Preparing root node ...")
                    writeReport("Root node prepared...")

                    If Directory.Exists(CheckDirectory(sClientFolderPathFromFile) & sFolderToCopyFromSource) Then
                        SetStatusLabel("Loading child node(s) ...")
                        writeReport("Root node exists ... loading child nodes with folders")
                        ' Both the found and the missing root use image index 6; only the children
                        ' and the enabled state differ.
                        oDocTopRootNode.ImageIndex = 6
                        oDocTopRootNode.SelectedImageIndex = oDocTopRootNode.ImageIndex

                        If Directory.Exists(CheckDirectory(sClientFolderPathFromFile) & sFolderToCopyFromSource) Then
                            ' Adds the client folder's subfolders under the root node. Files are
                            ' added separately below, and only when bAlwaysShowFiles is set.
                            IterateThroughDirectory(CheckDirectory(sClientFolderPathFromFile) & sFolderToCopyFromSource, oDocTopRootNode, TREEVIEWTYPE.LOCALDIRECTORY)
                        End If

                        SetStatusLabel("Loading child node(s) with files ...")
                        writeReport("Loading child nodes with files ...")

                        ' Only files directly in the client folder are listed here; files in
                        ' subfolders are not added by this loop.
                        If bAlwaysShowFiles Then
                            sinfoDetail = New DirectoryInfo(CheckDirectory(sClientFolderPathFromFile) & sFolderToCopyFromSource)

                            ' loop here to pick up all files
                            For Each oFileInfo As FileInfo In sinfoDetail.GetFiles
                                If oFileInfo.Attributes <> FileAttributes.Hidden Then
                                    ' Icons are cached in ImageList1 under the file extension as
                                    ' key. Each extension's icon is fetched once, and
                                    ' GetImageIndex then resolves that extension to its list
                                    ' index.
                                    If Not ImageList1.Images.ContainsKey(oFileInfo.Extension) Then
                                        ImageList1.Images.Add(oFileInfo.Extension, GetIconFileFromExtentions(oFileInfo.FullName))
                                    End If

                                    iImageIndex = GetImageIndex(oFileInfo.Extension, TREEVIEWTYPE.CLOUDFOLDER)
                                    oDocChildNodes = oDocTopRootNode.Nodes.Add(oFileInfo.Name)
                                    oDocChildNodes.ImageIndex = iImageIndex
                                    oDocChildNodes.SelectedImageIndex = oDocChildNodes.ImageIndex
                                    oDocChildNodes = Nothing
                                End If
                            Next
                        End If
                    Else
                        SetStatusLabel("Root nodes not exists ... view disabled")
                        writeReport("Root nodes not exists ... view disabled")
                        oDocTopRootNode.ImageIndex = 6
                        oDocTopRootNode.SelectedImageIndex = oDocTopRootNode.ImageIndex
                        ' The root node is still shown later, as a bare path with no children, but
                        ' the document tree cannot be used.
                        DocumentDataTreeView.Enabled = False
                    End If
                End If
            ElseIf Not sDsn = "" And Not sDsnLogin = "" Then
                'Get the data source and use the data view file to prepare the infomation needed
                ' The connection string goes straight to the connection: sParam keeps the
                ' command-line argument, which is read later as a path or client name.
                Dim oSourceConnection As OdbcConnection = New OdbcConnection("DSN=" & sDsn & "; Uid=" & sDsnLogin & "; Pwd=" & sDsnPassword)
                Dim oSourceCommand As OdbcCommand = New OdbcCommand()

                SetStatusLabel("Optimising search using database connections ... please wait!")
                writeReport("Optimising search using database connections ... please wait!")
                sFolderToCopyFrom = ""

                ' This is cleared before every search. It stays empty unless the first configured
                ' field name contains "clientcode" (any case), and the VALNEVIK_DM branch then looks
                ' up the client id with that value.
                sDMClientCodeToSearch = ""
                ' With nothing selected in the combo box, no query runs and the root node stays
                ' Nothing.
                If Not ComboBoxClientList.SelectedItem Is Nothing Then
                    SetStatusLabel("validating parameter to search ...")
                    writeReport("Root nodes selected ...")
                    If Not sDataFields = "" And Not sTableView = "" Then
                        SetStatusLabel("validating parameter to search ...")
                        writeReport("Loading client code ...")

                        'Split the treenode collection and join the fields in the database
                        sInfoCollection = Split(ComboBoxClientList.SelectedItem, ";") ' always space sepperated
                        sFieldCollection = Split(sDataFields, ",") 'Always comma seperated

                        ' Split these to join sql statement
                        SetStatusLabel("Preparing parameter to search ...")
                        writeReport("Preparing filter ...")
                        sWhere = ""
                        Dim oWhereValues As New List(Of String)

                        ' The WHERE clause gets one "field=?" term per configured field, with
                        ' oRegEx matches stripped from the field name. For example, with fields
                        ' "ClientCode,Name" (assuming oRegEx matches nothing in them) and item
                        ' "AC01;Acme", sWhere becomes " ClientCode=? AND  Name=?" and the values
                        ' are "AC01" and "Acme".
                        For Each sDataField In sFieldCollection
                            ' Both branches add the same clause and value. The first field only
                            ' additionally decides whether its value becomes the client code.
                            If iIndex = 0 Then
                                If LCase(sDataField).Contains("clientcode") Then
                                    ' The trimmed first value, with oRegEx matches replaced by two
                                    ' single quotes, becomes the code that the VALNEVIK_DM case
                                    ' passes to GetClientIdFromConfigFields.
                                    sDMClientCodeToSearch = oRegEx.Replace(Trim(sInfoCollection(iIndex)), "''")
                                End If

                                Console.WriteLine(sDMClientCodeToSearch)

                                sWhere = sWhere & " " & oRegEx.Replace(Trim(sDataField), "") & "=?"
                                oWhereValues.Add(Trim(sInfoCollection(iIndex)))
                            Else
                                sWhere = sWhere & " " & oRegEx.Replace(Trim(sDataField), "") & "=?"
                                oWhereValues.Add(Trim(sInfoCollection(iIndex)))
                            End If

                            ' UBound is the last index, so " AND " joins the terms and is never
                            ' left trailing after the last one.
                            If Not iIndex = UBound(sFieldCollection) Then
                                sWhere = sWhere & " AND "
                            End If
                            iIndex = iIndex + 1
                        Next

                        writeReport("Filter parameter to search ... '" & sWhere & "'")
                        Try
                            writeReport("Get number of field(s) ...")
                            ' iCount is the field count minus one; two fields give 1. The 0 To
                            ' iCount loops below therefore visit each field once. This holds only
                            ' until the SharePoint step reuses iCount.
                            iCount = UBound(Split(sDataFields, ",")) 'Get all the fields from the database

                            ' if variable is not empty then open the connection

                            oSourceConnection.Open()
                            oSourceCommand.Connection = oSourceConnection
                            oSourceCommand.CommandType = CommandType.Text

                            ' The column list is sDataFields as configured, so reader column i
                            ' lines up with sFieldCollection(i) when the tooltip is built.
                            oSourceCommand.CommandText = "SELECT " & sDataFields & " FROM " & sTableView & " WHERE " & sWhere & " "

                            SetStatusLabel("Preparing filter for search parameters, using filter... " & sWhere)

                            writeReport("Filtering records ...")
                            ' ODBC binds "?" markers by position, not by name. The values are
                            ' therefore added in the same order the WHERE terms were built, and
                            ' the list is cleared first so the second query can bind them again.
                            oSourceCommand.Parameters.Clear()
                            For Each sWhereValue As String In oWhereValues
                                oSourceCommand.Parameters.AddWithValue("?", sWhereValue)
                            Next
                            Dim dr As OdbcDataReader = oSourceCommand.ExecuteReader()

                            'while found
                            If dr.Read() Then
                                For iTabIndexControl = 0 To iCount
                                    If sSelectData = "" Then
                                        ' Each field becomes one tooltip line: a tab, the field
                                        ' name with "[" and "]" removed, a tab, ": ", then the
                                        ' value. For example, "[ClientCode]" holding AC01 gives
                                        ' "<tab>ClientCode<tab>: AC01".
                                        sSelectData = vbTab & Replace(Replace(sFieldCollection(iTabIndexControl), "[", ""), "]", "") & vbTab & ": " & dr(iTabIndexControl).ToString
                                    Else
                                        sSelectData = sSelectData & vbNewLine & vbTab & Replace(Replace(sFieldCollection(iTabIndexControl), "[", ""), "]", "") & vbTab & ": " & dr(iTabIndexControl).ToString
                                    End If
                                Next
                                sTooltipText = sSelectData
                            End If
                            dr.Close()

                            SetStatusLabel("Loading the folder listing ...")
                            writeReport("Loading the folder listing ...")
                            If _useCFPath Then
                                SetStatusLabel("Searching for CFPath to use for the folder listing ...")
                                writeReport("Searching for CFPath to use for the folder listing ...")

                                Try
                                    oSourceCommand.CommandType = CommandType.Text
                                    ' Reruns the same filter but reads only the CFPath column. Its
                                    ' trimmed value, or "" when no row matches, decides which
                                    ' folder the listing uses.
                                    oSourceCommand.CommandText = "SELECT CFPath FROM " & sTableView & " WHERE " & sWhere & " "

                                    oSourceCommand.Parameters.Clear()
                                    For Each sWhereValue As String In oWhereValues
                                        oSourceCommand.Parameters.AddWithValue("?", sWhereValue)
                                    Next
                                    dr = oSourceCommand.ExecuteReader()

                                    'while found
                                    If dr.Read() Then
                                        sFolderToCopyFrom = Trim(dr.Item("CFPath").ToString)
                                    End If
                                Catch ex As Exception
                                    sFolderToCopyFrom = ""
                                    bHasCloudFolder = False
                                Finally
                                    dr.Close()
                                End Try
                            Else
                                bHasCloudFolder = False
                            End If

                            If Not bHasCloudFolder Then
                                SetStatusLabel("CFPath not used for the folder listing ...")
                                writeReport("CFPath not used for the folder listing ...")
                                ' create the view based on the folder name
                                For iTabIndexControl = 0 To iCount

                                    If Not (Trim(sInfoCollection(iTabIndexControl))) = "" Then
                                        If Directory.Exists(CheckDirectory(sClientFolderPathFromFile) & Trim(sInfoCollection(iTabIndexControl))) Then
                                            If Directory.GetDirectories(CheckDirectory(sClientFolderPathFromFile) & Trim(sInfoCollection(iTabIndexControl))) IsNot Nothing Then
                                                oDocTopRootNode = GetDirectoryListing(CheckDirectory(sClientFolderPathFromFile) & Trim(sInfoCollection(iTabIndexControl)), TREEVIEWTYPE.LOCALDIRECTORY)
                                                oDocTopRootNode.Name = Trim(sInfoCollection(iTabIndexControl))
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                SetStatusLabel("CFPath used for the folder listing ...")
                                writeReport("CFPath used for the folder listing ...")
                                If Not Trim(sFolderToCopyFrom) = "" Then
                                    ' A CFPath that already contains the client folder path is
                                    ' used as it stands. Otherwise it is appended to that path.
                                    ' For example, with client path "C:\Clients", the CFPath
                                    ' "C:\Clients\AC01" is used directly, and "AC01" becomes
                                    ' CheckDirectory("C:\Clients") & "AC01".
                                    If Trim(sFolderToCopyFrom).Contains(sClientFolderPathFromFile) Then
                                        SetStatusLabel("Client path is included in the CFPath ...")
                                        writeReport("Client path is included in the CFPath ...")

                                        If Directory.Exists(sFolderToCopyFrom) Then
                                            If Directory.GetDirectories(sFolderToCopyFrom) IsNot Nothing Then
                                                oDocTopRootNode = GetDirectoryListing(sFolderToCopyFrom, TREEVIEWTYPE.LOCALDIRECTORY)
                                                oDocTopRootNode.Name = Trim(sFolderToCopyFrom)
                                            End If
                                        End If
                                    Else
                                        SetStatusLabel("Client path is NOT included in the CFPath ...")
                                        writeReport("Client path is NOT included in the CFPath ...")
                                        If Directory.Exists(CheckDirectory(sClientFolderPathFromFile) & Trim(sFolderToCopyFrom)) Then
                                            If Directory.GetDirectories(CheckDirectory(sClientFolderPathFromFile) & Trim(sFolderToCopyFrom)) IsNot Nothing Then
                                                oDocTopRootNode = GetDirectoryListing(CheckDirectory(sClientFolderPathFromFile) & Trim(sFolderToCopyFrom), TREEVIEWTYPE.LOCALDIRECTORY)
                                                oDocTopRootNode.Name = Trim(sFolderToCopyFrom)
                                            End If
                                        End If
                                    End If
                                Else
                                    SetStatusLabel("Oops, blank CFPath ...")
                                    writeReport("Oops... the CFPath is blank ...")
                                    ' A blank CFPath still yields a visible node, labelled "CFPath
                                    ' not found", with no children, so the tree shows why nothing
                                    ' is listed.
                                    oDocTopRootNode = New TreeNode("CFPath not found")
                                    oDocTopRootNode.Name = Trim("CFPath not found")
                                End If
                            End If
                        Catch ex As Exception
                            Throw ex
                        Finally

                            ' The command is disposed and the connection closed whether the
                            ' queries succeeded or not. Any exception continues to the outer
                            ' Catch.
                            oSourceCommand.Dispose()
                            oSourceCommand = Nothing
                            oSourceConnection.Close()

                        End Try
                    End If
                End If

            End If

            ' get the port file list, and see if we can match with the setting
            SetStatusLabel("Optimising integration type: " & sIntegrationType & " ... Please wait!")
            writeReport("Integration Type: " & sIntegrationType)
            ' Only "Directory Structure" uses the root node built above. VALNEVIK_DM uses the
            ' client code and search value, Interwoven builds its own node, and the remaining
            ' cases do nothing.
            Select Case sIntegrationType


                Case "Directory Structure"

                    Dim bFoundCloudFolder As Boolean = False
                    Dim bFoundSCMFolder As Boolean = False

                    Dim oFoundCloudNode As TreeNode = Nothing
                    '----------------------------------------------------------------------------------------------
                    ' FIRST ROOT NODE
                    '----------------------------------------------------------------------------------------------

                    SetStatusLabel("Add root node to cloud preview window ...")
                    writeReport("Add root node to cloud preview window ...")

                    If Not oDocTopRootNode Is Nothing Then
                        ' add the top level node
                        DocumentDataTreeView.Nodes.Add(oDocTopRootNode)
                        oDocTopRootNode.Expand()

                        SetStatusLabel("Optimising cloud preview window ... Please wait!")
                        writeReport("Optimising cloud preview window ...")
                        '----------------------------------------------------------------------------------------------
                        ' LOOK IF THERE IS A MATCHING CLIENT FOLDER IN ClOUD PORTAL
                        '----------------------------------------------------------------------------------------------
                        SetStatusLabel("Loading selected client details ...")
                        writeReport("Loading selected client details ...")

                        sDataField = ""
                        'Split the treenode collection and join the fields in the database
                        sInfoCollection = Split(ComboBoxClientList.SelectedItem, ";") ' always space sepperated
                        SetStatusLabel("Validating cloud client view ...")
                        writeReport("Validating cloud client view ...")

                        If Not sCloudPortalPath = "" Then
                            writeReport("Cloud client view ... validated")

                            SetStatusLabel("Searching for Cloud client details ...")
                            writeReport("Searching for Cloud client details ...")
                            ' The first selected value whose trimmed name exists as a folder under
                            ' the cloud portal path is used, and the search stops there.
                            For Each sDataField In sInfoCollection
                                bFoundCloudFolder = False
                                'Check if folder exists in the cloud panel
                                If Directory.Exists(CheckDirectory(sCloudPortalPath) & Trim(sDataField)) Then 'a folder found
                                    SetStatusLabel("Cloud client details found ...")
                                    writeReport("Cloud client details found ...")
                                    bFoundCloudFolder = True
                                    oFoundCloudNode = New TreeNode(CheckDirectory(sCloudPortalPath) & Trim(sDataField))
                                    oFoundCloudNode.Name = Trim(sDataField)
                                End If

                                If bFoundCloudFolder Then
                                    Exit For
                                End If
                            Next
                            '------------------------------------------------------------------------------------
                            ' END OF CF
                            '------------------------------------------------------------------------------------

                        Else
                            writeReport("Cloud client view ... not validated")
                        End If

                        ' The portal tree is filled from the matched folder, using its name and
                        ' full path. If the portal path is unset or nothing matched, the portal
                        ' view is left as it was.
                        If Not sCloudPortalPath = "" And bFoundCloudFolder Then
                            ' Get those childnodes after this.
                            If Directory.Exists(CheckDirectory(sCloudPortalPath) & oFoundCloudNode.Name) Then
                                SetStatusLabel("Repopulate cloud filer preview window ...")
                                writeReport("Repopulate cloud filer preview window ...")
                                PopulatePortalTreeView(oFoundCloudNode.Name, CheckDirectory(sCloudPortalPath) & oFoundCloudNode.Name)
                                SetStatusLabel("Loading cloud panel preview preview window ...")
                                writeReport("Loading cloud panel preview preview window ...")
                            End If
                        End If

                        '---------------------------------------------------------------------------------------
                        ' END OF CLOUD FOLDER OPTIMISATION
                        '---------------------------------------------------------------------------------------
                        ' SECOND ROOT NODE
                        '----------------------------------------------------------------------------------------------
                        SetStatusLabel("Validating Secure Client Manager view ...")
                        writeReport("Validating Secure Client Manager view ...")
                        ' SCM matching runs in two passes. The exact web space lookup is tried for
                        ' every value first, then the possible-match lookup. Each pass stops at
                        ' the first hit, and the node takes the web space's "name" attribute. Only
                        ' leading spaces are trimmed from each value.
                        If iUseSCM = 1 Then
                            writeReport("Validating Secure Client Manager view ... validated")

                            For Each sDataField In sInfoCollection
                                bFoundSCMFolder = False
                                SetStatusLabel("Searching Secure Client Manager client webspace ... " & sDataField)
                                writeReport("Searching Secure Client Manager client webspace ... " & sDataField)
                                Dim oWebSpaceNode As XmlNode = GetSecureClientManagerWebSpaceNode(LTrim(sDataField), False)

                                If Not oWebSpaceNode Is Nothing Then
                                    SetStatusLabel("Searching Secure Client Manager client webspace ... " & sDataField & " found")
                                    writeReport("Secure Client Manager client webspace ... " & sDataField & " found")
                                    bFoundSCMFolder = True

                                    oSCMNodes = New TreeNode(oWebSpaceNode.Attributes.GetNamedItem("name").Value)
                                    oSCMNodes.Name = oWebSpaceNode.Attributes.GetNamedItem("name").Value
                                End If

                                If bFoundSCMFolder Then
                                    Exit For
                                End If
                            Next
                            '------------------------------------------------------------------------------------
                            ' END OF SCM events
                            '------------------------------------------------------------------------------------
                            If Not bFoundSCMFolder Then
                                For Each sDataField In sInfoCollection
                                    bFoundSCMFolder = False
                                    SetStatusLabel("Searching Secure Client Manager client webspace ... " & sDataField)
                                    writeReport("Searching Secure Client Manager client webspace ... " & sDataField)

                                    'Try getting the possible one
                                    If iUseSCM = 1 Then
                                        Dim oWebSpaceNode As XmlNode = GetPossibleMatchSecureClientManagerWebSpaceNode(LTrim(sDataField))

                                        If Not oWebSpaceNode Is Nothing Then
                                            SetStatusLabel("Secure Client Manager client webspace ... " & sDataField & " found")
                                            writeReport("Secure Client Manager client webspace ... " & sDataField & " found")
                                            bFoundSCMFolder = True

                                            oSCMNodes = New TreeNode(oWebSpaceNode.Attributes.GetNamedItem("name").Value)
                                            oSCMNodes.Name = oWebSpaceNode.Attributes.GetNamedItem("name").Value
                                        End If
                                    End If

                                    If bFoundSCMFolder Then
                                        Exit For
                                    End If
                                Next
                            End If

                            If iUseSCM = 1 And bFoundSCMFolder Then
                                SetStatusLabel("Optimising preview window ...")
                                writeReport("Repopulate cloud filer preview window ...")
                                ' The web space name is passed as both arguments, so the SCM tree
                                ' is keyed and labelled by that name.
                                PopulateSCMTreeView(oSCMNodes.Name, oSCMNodes.Name)
                                SetStatusLabel("Optimising SCM panel preview preview window ...")
                                writeReport("Loading SCM panel preview preview window ...")
                            End If
                        Else
                            SetStatusLabel("Secure Client Manager view ... Not Optimised")
                            writeReport("Validating Secure Client Manager view ... not validated")
                        End If

                        '----------------------------------------------------------------------------------------------
                        ' THIRD ROOT NODE
                        '----------------------------------------------------------------------------------------------

                        If iUseMSSp = 1 Then
                            writeReport("Searching Sharepoint client ... " & sDataField)

                            ' sSharepointRootNde is set only for a custom root folder. Otherwise
                            ' it keeps its existing value, which the populate calls below then
                            ' use.
                            If iUSECustomRootFolder = 1 Then
                                oSPNode = New TreeNode(sSPCustomRootFolder)
                                sSharepointRootNde = sSPCustomRootFolder
                            Else
                                oSPNode = New TreeNode("Documents")
                            End If

                            ' One SharepointClass instance is created on first use and kept in
                            ' _oSharepoint. A login is attempted only while it reports that it is
                            ' not connected.
                            If _oSharepoint Is Nothing Then
                                _oSharepoint = New SharepointClass
                            End If

                            If _oSharepoint.ISCONNECTED = False Then
                                LoginToSharepoint(sSPSiteUri, sSPUsername, sSPPassword)
                            End If

                            If _oSharepoint.ISCONNECTED Then
                                ' do the initial load
                                sSPParam = sFolderToCopyFromSource

                                If Not sSPParam = "" Then
                                    writeReport("Populating Microsoft Sharepoint directory view with parameters ...")
                                    ' The search value is split on "/", "\" and ";". If more than
                                    ' one part results and removing the last part leaves a rooted
                                    ' path, only that last part is used. For example,
                                    ' "C:\Docs\AC01" leaves "C:\Docs\", which is rooted, so "AC01"
                                    ' is used. For "AC01;Acme", the leftover "AC01;" is not
                                    ' rooted, so the first part that exists on the server is used.
                                    ' If none exists, the whole string is passed on.
                                    Dim sValues() As String = sSPParam.Split("/\;".ToCharArray())

                                    ' if the foldername is the last and it is a root node then,
                                    ' If foldername is the last then drop that from the list and count it
                                    If sValues.Count > 1 Then
                                        iCount = UBound(sValues)
                                        Console.WriteLine(Replace(sSPParam, sValues(iCount), ""))
                                        If IO.Path.IsPathRooted(Replace(sSPParam, sValues(iCount), "")) Then
                                            sSPParam = sValues(iCount).Replace("/", "").Replace("\", "")
                                            Console.WriteLine(sSPParam)
                                        Else
                                            For Each sValue In sValues
                                                If _oSharepoint.ValidateFolderOnRemoteServer(LTrim(sValue)) Then
                                                    sSPParam = LTrim(sValue)
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If

                                    PopulateSharepointTreeView(sSharepointRootNde, sSPParam)
                                Else
                                    writeReport("Populating Microsoft Sharepoint directory view without parameters ...")
                                    PopulateSharepointTreeView(sSharepointRootNde, "")
                                End If

                                ' If oSPNode is Nothing after the populate call, it is recreated
                                ' with the same root label chosen above.
                                If oSPNode Is Nothing Then
                                    If iUSECustomRootFolder = 1 Then
                                        oSPNode = New TreeNode(sSPCustomRootFolder)
                                        sSharepointRootNde = sSPCustomRootFolder
                                    Else
                                        oSPNode = New TreeNode("Documents")
                                    End If
                                End If
                            Else
                                ' ButtonSP is turned off whenever SharePoint is disabled or the
                                ' login did not connect.
                                ButtonSP.Enabled = False
                            End If
                        Else
                            ButtonSP.Enabled = False
                        End If

                        SetStatusLabel("Enabling cloud destination preview window, current view ...")
                        writeReport("Enabling cloud destination preview window, current view ...")
                        ' The left panel is reset to sCurrentViewDisplay before the trees are
                        ' re-enabled, so the chosen view is shown once loading ends.
                        SetUpLeftPanelDefaultDisplay(sCurrentViewDisplay)
                        SetStatusLabel("Enabling cloud destination preview window ...")
                        writeReport("Enabling cloud destination preview window ...")
                        EnableDisableTreeView(True)
                    End If

                Case "VALNEVIK_DM"

                    SetStatusLabel("Gathering Document(s) ...")
                    writeReport("Gathering Document(s) ...")
                    writeReport("Gathering client document(s) using id from DM ...")

                    ' The client id comes from sDMClientCodeToSearch. That code is empty unless
                    ' the database branch ran and the first configured field holds a client code.
                    sDMRootNode = GetClientIdFromConfigFields(sDMClientCodeToSearch)

                    writeReport("Gathering client document(s) using clientcode..." & sDMClientCodeToSearch)

                    ' Try a fixed path to a cloud client first of all before going anywhere else

                    If Not sCloudPortalPath = "" Then
                        If Not sDMRootNode = "" Then
                            ' The fixed path is the cloud portal path plus the client id. When the
                            ' id is empty, sParam is cleared so the alternate sources are tried.
                            sParam = CheckDirectory(sCloudPortalPath) & sDMRootNode
                            writeReport("Gathering client document(s) from source ..." & sParam)
                        Else
                            sParam = ""
                        End If

                        writeReport("Validating source: " & sParam & " ...")
                        ' An empty id leaves sParam as "", which never exists as a directory, so
                        ' the alternates are tried. Each ";" entry of the search value is tried
                        ' under the portal path, and the first existing one stays in sParam. If
                        ' none exists, sParam keeps the last path tried. When no portal path is
                        ' set, sParam is not changed here.
                        If Not Directory.Exists(sParam) Then
                            ' Here try again.
                            ' We are dealing with no client portal and no directory.
                            writeReport("Validating source: " & sParam & " ...not exist")
                            writeReport("Locating alternative source directory using selected records ..." & sDMClientCodeToSearch)

                            For Each sFolderItem In sFolderToCopyFromSource.Split(";".ToCharArray)
                                sParam = CheckDirectory(sCloudPortalPath) & Trim(sFolderItem)
                                writeReport("Locating client document(s) from alternate source ..." & sParam)
                                If Not Directory.Exists(sParam) Then
                                    writeReport("Client document(s) from alternate source " & sParam & " ...not found")
                                    bFoundFolderSource = False
                                Else
                                    writeReport("Client document(s) from alternate source " & sParam & " ...found")
                                    bFoundFolderSource = True
                                    Exit For
                                End If
                            Next
                        Else
                            writeReport("Validating source: " & sParam & " ...validated")
                        End If
                    End If

                    ' The SCM and SharePoint parameters get the raw search value, unsplit, before
                    ' RefreshApplication rebuilds the views from sParam, sSCMParam and sSPParam.
                    If iUseSCM = 1 Then
                        sSCMParam = sFolderToCopyFromSource
                    End If

                    If iUseMSSp = 1 Then
                        sSPParam = sFolderToCopyFromSource
                    End If

                    RefreshApplication()

                ' Interwoven logs in with the stored settings and lists, under the client's node,
                ' the documents of the profile search that are filed in the client's folder.
                Case "Interwoven"
                    ' AndAlso means no login is attempted unless bUseFileSite is set. Unlike the
                    ' Directory Structure case, the client node is added straight to
                    ' DocumentDataTreeView. It gets one child for each listed document that
                    ' FindFolder locates under the client's folder name.
                    If bUseFileSite AndAlso oFileSIte.LoginToInterwoven("", "", "") Then
                        oFileSiteContents = oFileSIte.GetFolderListing()
                        oDocTopRootNode = DocumentDataTreeView.Nodes.Add(sFolderToCopyFromSource)
                        For Each oDocument As IManage.IManDocument In oFileSiteContents
                            If oFileSIte.FindFolder(oDocument.Folders, sFolderToCopyFromSource) IsNot Nothing Then oDocTopRootNode.Nodes.Add(oDocument.Name)
                        Next
                        oDocTopRootNode.Expand()
                    End If

                ' HandiSoft and Manuals do nothing here, so the trees keep the disabled state set
                ' during preparation.
                Case "HandiSoft"

                Case "Manuals"

            End Select
        Catch ex As Exception
            SetStatusLabel("Disabling preview window ...")
            writeReport("Disabling preview window ...")

            ' On any error the trees are disabled so that a half-built view cannot be used. The
            ' error is logged and then rethrown with the method name in its message.
            EnableDisableTreeView(False)

            writeReport("DisplaySelectedClientDocument - Error: " & ex.Message, MSGTYPE.ERRORTYPE)
            Throw New Exception("DisplaySelectedClientDocument - Error: " & ex.Message)
        Finally
            ' The Finally block drops the local root reference and resets the status and cursor
            ' whether or not the search failed. Nodes already added to the trees stay in place.
            oDocTopRootNode = Nothing
            SetStatusLabel("Ready ...")
            Cursor = Cursors.Default
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Shows the tracked file name as a tooltip near the cursor for 100 milliseconds, then starts a
    ''' copy drag of the node.
    ''' </summary>
    Private Sub FolderTreeView_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles FolderTreeView.ItemDrag
        If Not sSelectedFileCurrentlyDragged = "" Then
            ToolTipSelectedNode.Show(sSelectedFileCurrentlyDragged, Me, Cursor.Position.X, Cursor.Position.Y, 100)
        End If
        ' The drag from a destination folder: the client document tree's DragDrop copies
        ' _sSelectedFileToCopy, the file dragged (the cloud view's paths are under the portal path).
        _sSelectedFileToCopy = If(_bDisplayCloudView, CheckDirectory(sCloudPortalPath), "") & e.Item.FullPath
        ' Mono's tree keeps the press that began the drag (the drag takes its release) and on its next
        ' mouse move redraws its highlighted node, which a drop that clears the selection leaves
        ' Nothing: the drag runs without the tree's capture, and a node is selected after it.
        FolderTreeView.Capture = False
        ' DoDragDrop blocks until the drop finishes or is cancelled, so the selection check after
        ' it sees the tree as the drop left it.
        FolderTreeView.DoDragDrop(e.Item, DragDropEffects.Copy)
        If FolderTreeView.SelectedNode Is Nothing Then FolderTreeView.SelectedNode = FolderTreeView.TopNode
    End Sub

End Class
