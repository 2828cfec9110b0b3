' Builds the form's tree nodes for several document sources: a cloud folder, two device folders, a
' staging folder, a document dataset grouped by a chosen view, and a remote web space listing.
' Each Populate routine resets the shared iNumberOfLoadedDoc and iNumberOfLoadedFolder counters
' and builds a root TreeNode. It fills that node from disk, from a DataTable or from the remote
' listing. It then stores the node in a form-level field (oCloudNodes, oTabletNodes, oPhoneNode,
' oJalvoNixNode, oSCMNodes) or adds it to DocumentDataTreeView. File icons are cached in
' ImageList1 keyed by extension, so each extension's icon is fetched once and GetImageIndex can
' map that extension to an index. Most routines catch their own errors and report them through
' writeReport with level -1, and the Populate routines also show a message box.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " General Variables & Properties "

#End Region


#Region " Tree View functions "

    ''' <summary>
    ''' Fills the subtree under inChildNode with file nodes from the web space listing. Both Tags go
    ''' through CInt, so each must convert to an Integer. Otherwise the exception is caught at the
    ''' bottom and logged with its stack trace, and this folder gets no files, while subfolders
    ''' already processed keep theirs. Level 0 reports trace progress, and level -1 marks errors.
    ''' </summary>
    Private Sub GetAllSCMFilesAtNode(ByVal inRootNode As TreeNode, ByVal inChildNode As TreeNode)
        Dim lNode As TreeNode = Nothing
        Dim lFileList As ArrayList = Nothing
        Dim lImageIndex As Integer
        Dim lExtension As String
        Try
            'setup folder list ... 
            writeReport("Get all SCM folder using: " & inRootNode.Name & " and " & inChildNode.Name, 0)
            ' Children are recursed into before this level's files are added, so this loop only
            ' visits folder nodes and never the file nodes appended below. For a folder A with
            ' subfolder B, B's files are added before A's own.
            For Each ln As TreeNode In inChildNode.Nodes
                writeReport("processing folder: " & ln.Name, 0)
                GetAllSCMFilesAtNode(inRootNode, ln) 'recurse through ...
            Next
            writeReport("Setup container ... ", 0)
            lFileList = New ArrayList

            'setup folder list ... and add documents  ...
            writeReport("Fill up container ... using Node:" & inRootNode.Tag & ", Child:" & inChildNode.Tag, 0)
            lFileList = GetWebspaceFiles(CInt(inRootNode.Tag), CInt(inChildNode.Tag))

            ' A Nothing result skips the file loop, leaving the folder with only its subfolders;
            ' the empty ArrayList created above is simply replaced by the returned list.
            If lFileList IsNot Nothing Then
                '//Process file ...
                writeReport("Processing container content... ", 0)
                For Each lCurrentFileName As Object In lFileList
                    writeReport("Processing content... " & lCurrentFileName, 0)
                    ' Each entry becomes a node whose Text is the entry. Name is left empty, so
                    ' these file nodes are not matched by Nodes.Find or keyed Item lookups.
                    lNode = inChildNode.Nodes.Add(lCurrentFileName)
                    lExtension = IO.Path.GetExtension(lCurrentFileName)
                    ' The ImageList key is the extension including its dot, such as ".pdf".
                    ' Checking ContainsKey first keeps one icon per extension. A failing icon
                    ' lookup is only logged, and the node still gets the index from GetImageIndex.
                    If Not ImageList1.Images.ContainsKey(lExtension) Then
                        Try
                            ImageList1.Images.Add(lExtension, GetIconFileFromExtentionsOnly(lExtension))
                        Catch ex As Exception
                            writeReport("error adding image to the list ..." & ex.Message, -1)
                        End Try
                    End If
                    lImageIndex = GetImageIndex(lExtension, TREEVIEWTYPE.PORTAL)
                    lNode.ImageIndex = lImageIndex
                    ' SelectedImageIndex is kept equal to ImageIndex so the node shows the same
                    ' icon when selected instead of the tree's default selected image.
                    lNode.SelectedImageIndex = lNode.ImageIndex
                    lNode = Nothing
                Next
                writeReport("Processing content... done", 0)
            End If
        Catch ex As Exception
            writeReport("GetAllSCMFilesAtNode - Error: " & ex.Message, -1)
            writeReport("GetAllSCMFilesAtNode - Error: " & ex.StackTrace, -1)
        End Try
    End Sub

    ''' <summary>
    ''' Splits a path string and mirrors it as nested nodes below inNode. Segments before the one
    ''' equal to inNode.Text are skipped. Each later segment is looked up by Name among the current
    ''' parent's direct children and reused, or else added and made the new parent. Example:
    ''' inNode.Text "Root", string "C:\Root\Docs\a.txt", separator "\". Here "C:" is skipped, "Root"
    ''' starts matching, "Docs" is found or added under inNode, and "a.txt" is added under Docs with
    ''' the ".txt" icon. Any exception ends the walk without a report.
    ''' </summary>
    Private Function IterateThroughNodes(ByVal inNode As TreeNode, ByVal inStringToSplit As String, ByVal inSeparator As String) As TreeNode
        Dim lNewImageIndex As Integer
        Dim lParentNode As TreeNode = Nothing
        Dim lcontinue As Boolean = False
        Dim lfoundNode() As TreeNode
        Dim lNode As TreeNode = Nothing
        Try
            '//Get the text to parse.
            '2010-05-23 - Bug Fix: iPad View does not start at Root folder
            For Each lText As String In inStringToSplit.Split(CChar(inSeparator))
                lNode = Nothing
                ' Once set, lcontinue stays True. The following test then skips every segment
                ' equal to inNode.Text, so a repeat of the root name deeper in the path adds no
                ' node.
                If lText = inNode.Text Then
                    lcontinue = True
                End If
                If lcontinue AndAlso lText <> inNode.Text Then
                    ' With no parent chosen yet, the lookup starts at inNode; after that it
                    ' continues from the last node found or added.
                    If IsNothing(lParentNode) Then
                        lfoundNode = inNode.Nodes.Find(lText, False)
                    Else
                        lfoundNode = lParentNode.Nodes.Find(lText, False)
                    End If
                    ' Find and Item look only at the direct children, so a child whose Name
                    ' equals the segment is reused instead of a duplicate being added, and a
                    ' deeper node of that name is not taken for it.
                    If lfoundNode.Length <> 0 Then
                        If IsNothing(lParentNode) Then
                            lParentNode = inNode.Nodes.Item(lText)
                        Else
                            lParentNode = lParentNode.Nodes.Item(lText)
                        End If
                        For Each nd As TreeNode In lfoundNode
                            Console.WriteLine(nd.Name)
                        Next
                    End If
                    ' For a node this routine created earlier, Name and Text are both the segment.
                    ' A found segment therefore makes lParentNode.Text equal lText, and nothing is
                    ' added. An unfound segment is added under inNode while no parent is set, or
                    ' otherwise under the current parent.
                    If IsNothing(lParentNode) Then
                        '//Add new node as we cannot find parent node
                        lNode = inNode.Nodes.Add(lText)
                    ElseIf lParentNode.Text <> lText Then
                        lNode = lParentNode.Nodes.Add(lText)
                    End If
                    ' Nodes.Add(text) leaves Name empty, while Nodes.Find and Nodes.Item(key)
                    ' match on Name. Setting Name to the segment is what lets a later walk over
                    ' the same path find and reuse this node rather than add a twin.
                    If Not IsNothing(lNode) Then
                        '2010-05-23 - Bug Fix: iPad does not show file icon
                        lNode.Name = lText
                        '//If we are at the last name, the get the extension and assign to the treenode object.
                        Console.WriteLine(IO.Path.GetExtension(lText))
                        ' A dot at position 0, as in ".profile", counts as no extension, and the
                        ' node gets image 0. Otherwise the extension is the dot plus the text
                        ' after the first dot, up to any second dot, so "a.txt" gives ".txt".
                        If lText.IndexOf(".") > 0 Then
                            Dim lExtension As String = "." & Split(lText, ".")(1)
                            If Not ImageList1.Images.ContainsKey(lExtension) Then
                                ' A failed icon lookup is ignored here, whereas
                                ' GetAllSCMFilesAtNode logs the same failure.
                                Try
                                    ImageList1.Images.Add(lExtension, GetIconFileFromExtentionsOnly(lExtension))
                                Catch ex As Exception

                                End Try
                            End If
                            lNewImageIndex = GetImageIndex(lExtension, TREEVIEWTYPE.PORTAL)
                        Else
                            lNewImageIndex = 0
                        End If

                        lNode.ImageIndex = lNewImageIndex
                        lNode.SelectedImageIndex = lNode.ImageIndex

                        ' The new node becomes the parent for the next segment, so the rest of the
                        ' path nests under it.
                        lParentNode = lNode
                        lNode = Nothing
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return lNode
    End Function

    ''' <summary>
    ''' Builds a root node for the document dataset and adds it to DocumentDataTreeView.
    ''' sDefaultIntegrationView picks the layout. A blank value leaves the root empty. "all" lists
    ''' every DocDetails row matching sDefaultExpresion directly under the root. Any other value
    ''' creates one branch per GroupDetails row, with the matching documents beneath it. Each
    ''' document node shows column 1 as text, carries a Tag built from columns 0, 1, 2 and 4, and
    ''' takes its icon from the file named by column 9 under inRootPath.
    ''' </summary>
    Private Sub PopulateSourceTreeView(ByVal inRootNode As String, ByVal inRootPath As String)
        Dim lImageIndex As Integer
        Dim lfData As IO.FileInfo
        Dim lNode As TreeNode = Nothing
        Dim lChildNode As TreeNode = Nothing
        Dim lKeyNode As TreeNode = Nothing
        Dim lRows() As DataRow
        Dim lKeyArray() As String
        Dim lTableDS As DataTable
        Dim lAllDocTable As DataTable
        Dim lGroupedTable As DataTable = Nothing
        Dim lExpression As String
        Dim lSortCriteria As String
        Dim lKeyRow As DataRow
        Dim lKeyName As String
        Dim lLeafNode As TreeNode
        Dim lChildRows() As DataRow
        Dim lDr As Object
        Try
            ' Only FolderTreeView is cleared here; the root built below is appended to
            ' DocumentDataTreeView.
            FolderTreeView.Nodes.Clear()
            '//Check to see if the Cloud Folder still exists.
            If Directory.Exists(inRootPath) Then
                '//Reset global data variables
                iNumberOfLoadedDoc = 0
                iNumberOfLoadedFolder = 0
                ' The combined string is a DataTable.Select sort clause such as "ColumnName ASC",
                ' so sDefaultSortBaseOn must name a DocDetails column and sDefaultSortOrder must
                ' be a valid sort direction or blank.
                lSortCriteria = sDefaultSortBaseOn & " " & sDefaultSortOrder
                lExpression = sDefaultExpresion

                lNode = New TreeNode(inRootNode)
                '2010-08-24 Defect Fix:  Integration view feature does not catch Blank selection and "All" 
                If LCase(sDefaultIntegrationView) <> "all" And sDefaultIntegrationView <> "" Then
                    '//Setup Branch node if its not "All" or "Blank"
                    lGroupedTable = oGroupedDS.Tables.Item("GroupDetails")
                End If

                If Directory.Exists(inRootPath) Then
                    lNode.ImageIndex = 6
                    lNode.SelectedImageIndex = lNode.ImageIndex
                    lNode.ExpandAll()
                    If Directory.Exists(inRootPath) Then
                        lTableDS = oAllDocDS.Tables.Item("DocDetails")
                        ' An empty DocDetails table skips all child building, but the bare root is
                        ' still added to DocumentDataTreeView further down.
                        If lTableDS.Rows.Count > 0 Then
                            '20110119 - this is to resolve NullReferenceException on lRows
                            '//If Default Sort is blank, we need to bypass since we can not populate the TreeView of empty Branch
                            If LCase$(sDefaultIntegrationView) = "" Then
                            Else
                                If LCase(sDefaultIntegrationView) = "all" Then
                                    '//To be safe, check to make sure the table is called
                                    If Not lTableDS Is Nothing Then
                                        ' Select applies lExpression as the row filter and
                                        ' lSortCriteria as the order. A malformed expression or an
                                        ' unknown column throws here, outside the inner Try, and
                                        ' ends in the outer Catch with a message box.
                                        lRows = lTableDS.Select(lExpression, lSortCriteria)
                                        ' An exception on any row ends this loop: rows already
                                        ' added stay, the remaining rows are dropped, and only the
                                        ' stack trace goes to the console.
                                        Try
                                            For Each iRows As DataRow In lRows
                                                ' Column 9 is appended to CheckDirectory(inRootPath)
                                                ' to form the document's file path. When that file
                                                ' does not exist, image 7 is used instead of a
                                                ' file-type icon.
                                                lfData = New IO.FileInfo(CheckDirectory(inRootPath) & iRows.Item(9).ToString)
                                                If lfData.Exists Then
                                                    If Not ImageList1.Images.ContainsKey(lfData.Extension) Then
                                                        ' Icons here come from the actual file through its
                                                        ' full path, unlike the web space code, which has
                                                        ' only an extension to go on.
                                                        ImageList1.Images.Add(lfData.Extension, GetIconFileFromExtentions(lfData.FullName))
                                                    End If
                                                    lImageIndex = GetImageIndex(lfData.Extension, TREEVIEWTYPE.LOCALDIRECTORY)
                                                Else
                                                    lImageIndex = 7
                                                End If

                                                Dim sb As New System.Text.StringBuilder
                                                sb.AppendFormat("{0}", iRows.Item(1).ToString)
                                                lChildNode = lNode.Nodes.Add(sb.ToString)
                                                ' The Tag is a display string with one "label:
                                                ' value" pair per line, joined with vbCrLf, for
                                                ' example "ID: 12" followed by "Filename: a.pdf".
                                                lChildNode.Tag = "ID: " & iRows.Item(0).ToString & vbCrLf &
                                                                 "Filename: " & iRows.Item(1).ToString & vbCrLf &
                                                                 "Version: " & iRows.Item(2).ToString & vbCrLf &
                                                                 "File Cabinet: " & iRows.Item(4).ToString

                                                lChildNode.ImageIndex = lImageIndex
                                                lChildNode.SelectedImageIndex = lChildNode.ImageIndex
                                                lChildNode = Nothing
                                                lfData = Nothing
                                            Next
                                        Catch ex As Exception
                                            Console.WriteLine(ex.StackTrace)
                                        End Try
                                    End If
                                ElseIf LCase(sDefaultIntegrationView) <> "all" Then

                                    ' Grouped layout: the first column of each GroupDetails row
                                    ' becomes a branch, and that branch's documents are selected
                                    ' from DocDetails with a filter built from the same value.
                                    lAllDocTable = oAllDocDS.Tables.Item("DocDetails")
                                    lSortCriteria = "[" & sDefaultIntegrationView & "] " & sDefaultSortOrder
                                    lExpression = sDefaultExpresion
                                    If Not lGroupedTable Is Nothing Then
                                        lRows = lGroupedTable.Select()
                                        For Each lKeyRow In lRows
                                            '//Get the ketname
                                            lKeyArray = {lKeyRow(0).ToString}
                                            For Each lKeyName In lKeyArray
                                                '//Build the Year folder within the  
                                                lImageIndex = 6
                                                lKeyNode = lNode.Nodes.Add(lKeyName)
                                                lKeyNode.ImageIndex = lImageIndex
                                                lKeyNode.SelectedImageIndex = lKeyNode.ImageIndex
                                                ' The view name is lowercased and stripped of
                                                ' spaces, so "Filing Cabinet" and "FILING CABINET"
                                                ' both pick the cabinet filter, and "Work Type"
                                                ' matches "worktype".
                                                If LCase(Replace(sDefaultIntegrationView, " ", "")) <> "filingcabinet" Then
                                                    lSortCriteria = sDefaultSortBaseOn & " " & sDefaultSortOrder
                                                    ' For a view other than year, work type or filing
                                                    ' cabinet, lExpression keeps the sDefaultExpresion
                                                    ' value set before the loop, so every branch then
                                                    ' lists the same rows.
                                                    If LCase(Replace(sDefaultIntegrationView, " ", "")) = "year" Then
                                                        ' Single quotes are doubled to escape them inside
                                                        ' the filter literal; a key A'B becomes
                                                        ' YearValue='A''B'.
                                                        lExpression = "YearValue='" & lKeyRow(0).ToString.Replace("'", "''") & "'"
                                                    ElseIf LCase(Replace(sDefaultIntegrationView, " ", "")) = "worktype" Then
                                                        lExpression = "WorkTypeValue='" & lKeyRow(0).ToString.Replace("'", "''") & "'"
                                                    End If
                                                Else
                                                    '//Document in My Files (No optional data selected, use File Cabinetas folder) 
                                                    lSortCriteria = sDefaultSortBaseOn & " " & sDefaultSortOrder
                                                    ' The column name contains a space, so it must be
                                                    ' wrapped in brackets to be valid in a DataTable
                                                    ' filter.
                                                    lExpression = "[Filing Cabinet]='" & lKeyRow(0).ToString.Replace("'", "''") & "'"
                                                End If

                                                ' Rows come back in sDefaultSortBaseOn order. A
                                                ' branch whose filter matches nothing still appears
                                                ' as an empty folder node.
                                                lChildRows = lAllDocTable.Select(lExpression, lSortCriteria)
                                                For Each lDr In lChildRows
                                                    ' This uses the same file lookup and image 7
                                                    ' fallback as the "all" layout. Here an exception is
                                                    ' not caught per row, so it ends the whole build in
                                                    ' the outer Catch, and DocumentDataTreeView gets no
                                                    ' root.
                                                    lfData = New IO.FileInfo(CheckDirectory(inRootPath) & lDr(9).ToString)
                                                    If lfData.Exists Then
                                                        If Not ImageList1.Images.ContainsKey(lfData.Extension) Then
                                                            ImageList1.Images.Add(lfData.Extension, GetIconFileFromExtentions(lfData.FullName))
                                                        End If
                                                        lImageIndex = GetImageIndex(lfData.Extension, TREEVIEWTYPE.LOCALDIRECTORY)
                                                    Else
                                                        lImageIndex = 7
                                                    End If

                                                    Dim sb As New System.Text.StringBuilder
                                                    sb.AppendFormat("{0}", lDr(1).ToString)
                                                    lLeafNode = lKeyNode.Nodes.Add(sb.ToString)
                                                    lLeafNode.Tag = "ID: " & lDr(0).ToString & vbCrLf &
                                                                    "Filename: " & lDr(1).ToString & vbCrLf &
                                                                    "Version: " & lDr(2).ToString & vbCrLf &
                                                                    "File Cabinet: " & lDr(4).ToString
                                                    lLeafNode.ImageIndex = lImageIndex
                                                    lLeafNode.SelectedImageIndex = lLeafNode.ImageIndex
                                                    lLeafNode = Nothing
                                                    lfData = Nothing
                                                Next
                                                lKeyNode = Nothing
                                            Next
                                        Next
                                    End If
                                End If
                            End If
                        End If
                        ' The root is added whenever inRootPath exists, whatever the row count or
                        ' view, possibly with no children.
                        DocumentDataTreeView.Nodes.Add(lNode)
                    End If
                Else
                    lNode.ImageIndex = 2
                    lNode.SelectedImageIndex = lNode.ImageIndex
                    DocumentDataTreeView.Enabled = False
                End If
            End If
            ' btnDisplayCloud is enabled whether or not inRootPath exists. An exception that
            ' reaches the Catch leaves the button as it was.
            btnDisplayCloud.Enabled = True
        Catch ex As Exception
            writeReport("PopulateSourceTreeView - Error: " & ex.Message, -1)
            MessageBox.Show("PopulateSourceTreeView - Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the staging-folder node from the top-level files of inRootPath and stores it in
    ''' oJalvoNixNode. It does not recurse into subfolders.
    ''' </summary>
    Private Sub PopulateJalvoNixTreeView(ByVal inRootNode As String, ByVal inRootPath As String)
        Dim lArrdirs() As String
        Dim lLoop As Integer
        Dim lName As String
        Dim lNode As TreeNode = Nothing
        Dim lChildNode As TreeNode
        Dim lImageIndex As Integer
        Dim lDirectoryFiles As DirectoryInfo
        Dim lFiles As System.IO.FileInfo
        lName = ""
        ' The tree is built whenever Paper Buster is installed (CheckJalvoNix); a missing staging
        ' folder is created first. Otherwise the Else path disables the button, and the global
        ' node is set to Nothing.
        Try
            '//JalvoNix files are in the staging folder, so you can read, but don't go in the
            '//create path 
            If CheckJalvoNix() Then
                ' Each prefix of the path is checked in turn and created only if missing. For
                ' example, "C:\Stage\In" yields "C:\", then "C:\Stage\", then "C:\Stage\In". A
                ' trailing backslash adds an empty last piece that leaves lName unchanged.
                lArrdirs = Split(inRootPath, "\")
                For lLoop = 0 To UBound(lArrdirs)
                    If lLoop <> UBound(lArrdirs) Then
                        lName &= lArrdirs(lLoop) & "\"
                    Else
                        lName &= lArrdirs(lLoop)
                    End If
                    If Not Directory.Exists(lName) Then
                        Directory.CreateDirectory(lName)
                    End If
                Next
                iNumberOfLoadedDoc = 0
                iNumberOfLoadedFolder = 0
                lNode = New TreeNode(inRootNode)
                lNode.ImageIndex = 4
                lNode.SelectedImageIndex = lNode.ImageIndex
                ' Files are listed only when bAlwaysShowFiles is True; otherwise the node has no
                ' children, but the button is still enabled.
                If bAlwaysShowFiles Then
                    lDirectoryFiles = New DirectoryInfo(inRootPath)
                    For Each lFiles In lDirectoryFiles.GetFiles()
                        If lFiles.Attributes <> FileAttributes.Hidden Then
                            If Not ImageList1.Images.ContainsKey(lFiles.Extension) Then
                                ImageList1.Images.Add(lFiles.Extension, GetIconFileFromExtentions(lFiles.FullName))
                            End If
                            ' Icon indices for this folder are resolved with the MOBILEDEVICE
                            ' type.
                            lImageIndex = GetImageIndex(lFiles.Extension, TREEVIEWTYPE.MOBILEDEVICE)
                            lChildNode = lNode.Nodes.Add(lFiles.Name)
                            lChildNode.ImageIndex = lImageIndex
                            lChildNode.SelectedImageIndex = lChildNode.ImageIndex
                            lChildNode = Nothing
                        End If
                    Next
                End If

                btnJalvoNix.Enabled = True

            Else
                '//If directory does not exists, the disable the Paper Buster Button
                btnJalvoNix.Enabled = False
            End If
            '//assign global node
            oJalvoNixNode = lNode
            lNode = Nothing
        Catch ex As Exception
            ' On an error the button is disabled and oJalvoNixNode is not reassigned, so it keeps
            ' the node from any earlier call.
            btnJalvoNix.Enabled = False
            writeReport("PopulateJalvoNixTreeView - Error: " & ex.Message, -1)
            MessageBox.Show("PopulateJalvoNixTreeView - Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the tablet folder node. IterateThroughDirectory is given the root node with the
    ''' MOBILEDEVICE type, and then, when bAlwaysShowFiles is set, the top-level files of inRootPath
    ''' are appended after whatever that call added. If inRootPath does not exist, oTabletNodes is
    ''' set to Nothing and btnDisplayIpadView is left unchanged.
    ''' </summary>
    Private Sub PopulateMobileDeviceTreeView(ByVal inRootNode As String, ByVal inRootPath As String)
        Dim lImageIndex As Integer
        Dim lDirectoryFiles As DirectoryInfo
        Dim lFiles As System.IO.FileInfo
        Dim lNode As TreeNode = Nothing
        Dim lChildNode As TreeNode
        Try
            '//Check if directory exists. If does, then create tree
            If Directory.Exists(inRootPath) Then
                '//Reset data counters
                iNumberOfLoadedDoc = 0
                iNumberOfLoadedFolder = 0

                lNode = New TreeNode(inRootNode)
                ' Root images differ per source: 1 for the cloud folder, 3 for the tablet folder,
                ' 4 for staging, 5 for the phone folder, and 6 for the dataset.
                lNode.ImageIndex = 3
                lNode.SelectedImageIndex = lNode.ImageIndex
                If Directory.Exists(inRootPath) Then
                    IterateThroughDirectory(inRootPath, lNode, TREEVIEWTYPE.MOBILEDEVICE)
                End If
                '//Add the folder and files to the node
                If bAlwaysShowFiles Then
                    lDirectoryFiles = New DirectoryInfo(inRootPath)
                    For Each lFiles In lDirectoryFiles.GetFiles()
                        If lFiles.Attributes <> FileAttributes.Hidden Then
                            If Not ImageList1.Images.ContainsKey(lFiles.Extension) Then
                                ImageList1.Images.Add(lFiles.Extension, GetIconFileFromExtentions(lFiles.FullName))
                            End If
                            lImageIndex = GetImageIndex(lFiles.Extension, TREEVIEWTYPE.MOBILEDEVICE)
                            lChildNode = lNode.Nodes.Add(lFiles.Name)
                            lChildNode.ImageIndex = lImageIndex
                            lChildNode.SelectedImageIndex = lChildNode.ImageIndex
                            lChildNode = Nothing
                        End If
                    Next
                End If
                btnDisplayIpadView.Enabled = True
            End If

            '//assign global node
            oTabletNodes = lNode
            lNode = Nothing
        Catch ex As Exception
            ' An error disables the button and skips the assignment, so oTabletNodes keeps its
            ' previous node.
            btnDisplayIpadView.Enabled = False
            writeReport("PopulateMobileDeviceTreeView - Error: " & ex.Message, -1)
            MessageBox.Show("PopulateMobileDeviceTreeView - Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the tablet routine, using PHONEDEVICE and root image 5, storing
    ''' the result in oPhoneNode and enabling btnIphone.
    ''' </summary>
    Private Sub PopulatePhoneDeviceTreeView(ByVal inRootNode As String, ByVal inRootPath As String)
        Dim lImageIndex As Integer
        Dim lDirectoryFiles As DirectoryInfo
        Dim lFiles As System.IO.FileInfo
        Dim lNode As TreeNode = Nothing
        Dim lChildNode As TreeNode
        Try
            '//Check if directory exists. If does, then create tree
            If Directory.Exists(inRootPath) Then
                '//Reset data counters
                iNumberOfLoadedDoc = 0
                iNumberOfLoadedFolder = 0

                lNode = New TreeNode(inRootNode)
                lNode.ImageIndex = 5
                lNode.SelectedImageIndex = lNode.ImageIndex
                If Directory.Exists(inRootPath) Then
                    IterateThroughDirectory(inRootPath, lNode, TREEVIEWTYPE.PHONEDEVICE)
                End If
                '//Add the folder and files to the node
                If bAlwaysShowFiles Then
                    lDirectoryFiles = New DirectoryInfo(inRootPath)
                    For Each lFiles In lDirectoryFiles.GetFiles()
                        If lFiles.Attributes <> FileAttributes.Hidden Then
                            If Not ImageList1.Images.ContainsKey(lFiles.Extension) Then
                                ImageList1.Images.Add(lFiles.Extension, GetIconFileFromExtentions(lFiles.FullName))
                            End If
                            lImageIndex = GetImageIndex(lFiles.Extension, TREEVIEWTYPE.PHONEDEVICE)
                            lChildNode = lNode.Nodes.Add(lFiles.Name)
                            lChildNode.ImageIndex = lImageIndex
                            lChildNode.SelectedImageIndex = lChildNode.ImageIndex
                            lChildNode = Nothing
                        End If
                    Next
                End If
                btnIphone.Enabled = True
            End If
            '//assign global node
            oPhoneNode = lNode
            lNode = Nothing
        Catch ex As Exception
            ' On an error the button is disabled, and oPhoneNode keeps whatever node it held
            ' before.
            btnIphone.Enabled = False
            writeReport("PopulatePhoneDeviceTreeView - Error: " & ex.Message, -1)
            MessageBox.Show("PopulatePhoneDeviceTreeView - Error: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the cloud folder node after clearing FolderTreeView. Directory content goes through
    ''' IterateThroughDirectory with CLOUDFOLDER, but top-level file icons are resolved with PORTAL.
    ''' The node is stored in oCloudNodes rather than added to a tree here. When inRootPath is
    ''' missing, oCloudNodes becomes Nothing and btnDisplayCloud is still enabled.
    ''' </summary>
    Private Sub PopulatePortalTreeView(ByVal inRootNode As String, ByVal inRootPath As String)
        Dim lImageIndex As Integer
        Dim lDirectoryFiles As DirectoryInfo
        Dim lFiles As System.IO.FileInfo
        Dim lNode As TreeNode = Nothing
        Dim lChildNode As TreeNode
        Try
            FolderTreeView.Nodes.Clear()
            '//Check to see if the Cloud Folder still exists.
            If Directory.Exists(inRootPath) Then
                '//Reset global data variables
                iNumberOfLoadedDoc = 0
                iNumberOfLoadedFolder = 0

                lNode = New TreeNode(inRootNode)
                If Directory.Exists(inRootPath) Then
                    lNode.ImageIndex = 1
                    lNode.SelectedImageIndex = lNode.ImageIndex
                    If Directory.Exists(inRootPath) Then
                        IterateThroughDirectory(inRootPath, lNode, TREEVIEWTYPE.CLOUDFOLDER)
                    End If

                    '//Add the folder and files to the node
                    If bAlwaysShowFiles Then
                        lDirectoryFiles = New DirectoryInfo(inRootPath)
                        For Each lFiles In lDirectoryFiles.GetFiles()
                            If lFiles.Attributes <> FileAttributes.Hidden Then
                                If Not ImageList1.Images.ContainsKey(lFiles.Extension) Then
                                    ImageList1.Images.Add(lFiles.Extension, GetIconFileFromExtentions(lFiles.FullName))
                                End If
                                lImageIndex = GetImageIndex(lFiles.Extension, TREEVIEWTYPE.PORTAL)
                                lChildNode = lNode.Nodes.Add(lFiles.Name)
                                lChildNode.ImageIndex = lImageIndex
                                lChildNode.SelectedImageIndex = lChildNode.ImageIndex
                                lChildNode = Nothing
                            End If
                        Next
                    End If
                Else
                    lNode.ImageIndex = 2
                    lNode.SelectedImageIndex = lNode.ImageIndex
                    FolderTreeView.Enabled = False
                End If
            End If
            btnDisplayCloud.Enabled = True
            '//Set global node Object
            oCloudNodes = lNode
            lNode = Nothing
        Catch ex As Exception
            ' Only an exception disables btnDisplayCloud; oCloudNodes then keeps its previous
            ' node.
            btnDisplayCloud.Enabled = False
            writeReport("PopulatePortalTreeView - Error: " & ex.Message, -1)
            MessageBox.Show("PopulatePortalTreeView - Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the web space node only when GetNewWebSpaceListing returns True and folderInfo.xml
    ''' exists in the configuration folder. With bAlwaysShowFiles, each direct child folder is then
    ''' filled recursively by GetAllSCMFilesAtNode. The root is passed along so that its Tag
    ''' supplies the first id for GetWebspaceFiles. No files are requested for the root itself. If
    ''' either check fails, lSCMNode stays Nothing. With bAlwaysShowFiles the loop then raises an
    ''' error that the Catch reports, disabling ButtonSCM. Without it, ButtonSCM is enabled and
    ''' oSCMNodes becomes Nothing.
    ''' </summary>
    Private Sub PopulateSCMTreeView(ByVal inRootNode As String, ByVal inRootPath As String)
        Dim lSCMNode As TreeNode = Nothing
        Dim lSubNode As TreeNode
        Try
            FolderTreeView.Nodes.Clear()
            iNumberOfLoadedDoc = 0
            iNumberOfLoadedFolder = 0
            If GetNewWebSpaceListing() Then
                '//Check if the xml configuration folder data file is present *folderInfo.xml)
                If File.Exists( _
                    CheckDirectory(_sConfigDefaultPath) & "folderInfo.xml") Then

                    lSCMNode = PopulateWebSpaceFolder(inRootPath)
                    ' Name is set to inRootNode, while Text stays whatever PopulateWebSpaceFolder
                    ' gave the node.
                    lSCMNode.Name = inRootNode

                    lSCMNode.ImageIndex = 1
                    lSCMNode.SelectedImageIndex = lSCMNode.ImageIndex
                End If
            End If

            ' Only the root's direct children are passed in; GetAllSCMFilesAtNode handles deeper
            ' folders through its own recursion.
            If bAlwaysShowFiles Then
                For Each lSubNode In lSCMNode.Nodes
                    Me.GetAllSCMFilesAtNode(lSCMNode, lSubNode)
                Next
            End If

            ButtonSCM.Enabled = True
            '//Set global node Object
            oSCMNodes = lSCMNode
            lSCMNode = Nothing
        Catch ex As Exception
            ButtonSCM.Enabled = False
            writeReport("PopulateSCMTreeView - Error: " & ex.Message, -1)
            MessageBox.Show("PopulateSCMTreeView - Error: " & ex.Message)
        End Try
    End Sub

#End Region

End Class
