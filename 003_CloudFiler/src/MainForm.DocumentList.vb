' Loads document data for the main form from the document-management SQL database and from
' SharePoint, and applies folder renames and creations typed into the folder tree's labels.
' PopulateGridView drives the database side: it fills the grouped list and the full document list
' for a contact, then rebuilds the source tree for that contact. Each of the four query functions
' opens its own connection from _ValnevikAEConnectionString, logs and rethrows failures, and
' closes the connection in Finally. The label-edit handler sends an edit to SCM categories, the
' SharePoint library or the local disk, depending on the view flags, then turns label editing off
' and refreshes the application.
#Region "Imports"

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Web.HttpUtility

Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports CloudFiler.FriendModule


#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Grid View Functions"

    ''' <summary>
    ''' Rebuilds the SharePoint folder hierarchy under a new root node named after inRootPath,
    ''' passing each listed item's FileRef to IterateThroughNodes with "/" as the separator. The
    ''' root is kept in oSPNode rather than added to FolderTreeView here; the tree itself is only
    ''' cleared. If the remote listing or the root creation fails, the method returns quietly with
    ''' the tree already cleared and the counters reset, leaving ButtonSP and oSPNode as they were.
    ''' </summary>
    Private Sub PopulateSharepointTreeView(ByVal inRootNode As String, ByVal inRootPath As String)
        Dim oRootParentNode As TreeNode = Nothing
        Dim oTreeNode_AE As TreeNode = Nothing
        Dim oRemoteFolderList_AE As New ArrayList
        Dim oListItem As Microsoft.SharePoint.Client.ListItem
        Dim oFileRef As String = ""
        Try
            FolderTreeView.Nodes.Clear()
            iNumberOfLoadedDoc = 0
            iNumberOfLoadedFolder = 0
            Try
                oRemoteFolderList_AE = _oSharepoint.GetRemoteFolderList(inRootNode, inRootPath)

                oRootParentNode = New TreeNode(inRootPath)
                oRootParentNode.Name = inRootPath
                oRootParentNode.ImageIndex = 1
                oRootParentNode.SelectedImageIndex = oRootParentNode.ImageIndex
            Catch ex As Exception
                Exit Sub
            End Try
            ' A Nothing or empty listing still enables ButtonSP and publishes a root with no
            ' children.
            If Not oRemoteFolderList_AE Is Nothing Then
                If oRemoteFolderList_AE.Count > 0 Then

                    For Each oListItem In oRemoteFolderList_AE
                        oFileRef = oListItem.Item("FileRef")
                        Console.WriteLine(oFileRef)

                        IterateThroughNodes(oRootParentNode, oFileRef, "/")
                    Next
                End If
            End If
            ButtonSP.Enabled = True
            ' oSPNode receives the finished hierarchy; clearing the local variable only drops this
            ' method's own reference.
            oSPNode = oRootParentNode
            oRootParentNode = Nothing
        Catch ex As Exception
            ' A failure while walking the items disables ButtonSP, and oSPNode keeps its previous
            ' value because the assignment above was never reached.
            ButtonSP.Enabled = False
            writeReport("PopulateSharepointTreeView - Error: " & ex.Message, -1)
            MessageBox.Show("PopulateSharepointTreeView - Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the datasets for one contact: the grouped list when a default integration view other
    ''' than "all" is set, then the document list and the source tree when inContactId is non-empty.
    ''' Errors are logged and shown rather than rethrown. A failure in GetGroupList therefore skips
    ''' the document list and the tree, and an empty contact id leaves oAllDocDS holding its
    ''' previous data.
    ''' </summary>
    Private Sub PopulateGridView(ByVal inContactId As String)
        Try
            ' Not applies to each comparison separately, so the grouped list loads only for a
            ' non-empty view whose lower-cased value is not "all": "Work Type" loads, "ALL" does
            ' not.
            If Not LCase(sDefaultIntegrationView) = "all" And Not sDefaultIntegrationView = "" Then
                oGroupedDS = GetGroupList(inContactId, sDefaultIntegrationView)
            End If

            If Not inContactId = "" Then
                oAllDocDS = GetAllDocumentList(inContactId)
            End If
            If Not inContactId = "" Then
                Dim oContact As TreeNode
                ' The contact node's Text is the name handed to PopulateSourceTreeView, together
                ' with the file-store setting.
                oContact = GetContactDetails(inContactId)
                PopulateSourceTreeView(oContact.Text, _DM_FILESTORE)
            End If
        Catch ex As Exception
            writeReport("PopulateGridView - Error: " & ex.Message, -1)
            Dim sError As String = "PopulateGridView - error" & vbNewLine & ex.Message
            MsgBox(sError, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "PopulateGridView - Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per distinct value of the chosen grouping for the contact's documents, in
    ''' table GroupDetails. Ignoring spaces and case, "filingcabinet" groups by filing cabinet name;
    ''' any other name is matched case-insensitively against extra field names and also becomes the
    ''' result column's name.
    ''' </summary>
    Private Function GetGroupList(ByVal inContactId As String, Optional ByVal inGroupBy As String = "") As DataSet
        GetGroupList = Nothing
        Dim oDB As New SqlClient.SqlConnection(_ValnevikAEConnectionString)
        Dim oCommand As New SqlClient.SqlCommand
        Dim oSQLQuery As String = ""
        Try
            oDB.Open()
            oCommand.Connection = oDB
            oCommand.CommandType = CommandType.Text

            If Not LCase(Replace(inGroupBy, " ", "")) = "filingcabinet" Then
                ' The group name goes inside a bracketed alias with each "]" doubled, so "Work
                ' Type" gives column [Work Type] and "A]B" gives [A]]B]. The WHERE test on
                ' ExtraField drops rows the LEFT JOINs left without a field, so only documents
                ' carrying this field contribute values.
                oCommand.CommandText = "SELECT ExtraValue.Value AS [" & Replace(inGroupBy, "]", "]]") & "] " _
                                       & "FROM DM_Document " _
                                       & "LEFT JOIN DM_ExtraDocument ON DM_Document.DocumentId = DM_ExtraDocument.DocumentId " _
                                       & "LEFT JOIN ExtraValue ON ExtraValue.ExtraValueId = DM_ExtraDocument.ExtraValueId " _
                                       & "LEFT JOIN ExtraField ON ExtraField.ExtraFieldId = ExtraValue.ExtraFieldId " _
                                       & "WHERE DM_Document.ContactId=@contactid AND LOWER(ExtraField.FieldName)=@groupBy " _
                                       & "GROUP BY ExtraValue.Value"
            ElseIf LCase(Replace(inGroupBy, " ", "")) = "filingcabinet" Then
                oCommand.CommandText = "SELECT DM_FilingCabinet.Name AS [Filing Cabinet] " _
                                               & "FROM DM_Document " _
                                               & "LEFT JOIN DM_DocumentVersion ON DM_Document.DocumentId = DM_DocumentVersion.DocumentId " _
                                               & "LEFT JOIN DM_FilingCabinet On DM_Document.FilingCabinetId = DM_FilingCabinet.FilingCabinetId " _
                                               & "WHERE DM_Document.ContactId=@contactid GROUP BY DM_FilingCabinet.Name"
            End If
            oCommand.Parameters.Clear()
            oCommand.Parameters.AddWithValue("@contactid", inContactId)
            ' @groupBy keeps the spaces of the original name and is only lower-cased, so "Work
            ' Type" is matched as "work type". The filing cabinet query never references @groupBy,
            ' so there it has no effect.
            oCommand.Parameters.AddWithValue("@groupBy", LCase(inGroupBy))
            Dim oGroupListDA As New SqlClient.SqlDataAdapter(oCommand)
            Dim oGroupListDS As New DataSet
            oGroupListDA.Fill(oGroupListDS, "GroupDetails")
            GetGroupList = oGroupListDS
        Catch ex As Exception
            writeReport("GetGroupList - Error: " & ex.Message, -1)
            Throw ex
        Finally
            oCommand.Dispose()
            oDB.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds and runs the main document query for one contact, returns it as table DocDetails and
    ''' shows its row count in lblNumOfRecFromAE. Three preliminary queries on the same open
    ''' connection collect the security groups of employee _DM_AUTHORID and the year and work type
    ''' field names. These are spliced into the final SQL as literal lists, while the contact id and
    ''' start date travel as parameters.
    ''' </summary>
    Private Function GetAllDocumentList(ByVal inContactId As String) As DataSet
        GetAllDocumentList = Nothing
        Dim oDB As New SqlClient.SqlConnection(_ValnevikAEConnectionString)
        Dim oCommand As New SqlClient.SqlCommand
        Dim oSQLQuery As String = ""
        ' Group 1 is always present, so the security list is never empty.
        Dim oSecurityGroup As String = "1"
        Dim oYearField As String = ""
        Dim oWorkTypeField As String = ""
        Dim oSelectedDateFrom As String = ""

        Try
            oDB.Open()
            oCommand.Connection = oDB
            oCommand.CommandType = CommandType.Text

            'get securitygroup
            oCommand.CommandText = "SELECT GroupID FROM EmployeeGroups WHERE EmployeeID=@empId"
            oCommand.Parameters.Clear()
            oCommand.Parameters.AddWithValue("@empId", _DM_AUTHORID)
            Dim oReader As SqlClient.SqlDataReader = oCommand.ExecuteReader

            While (oReader.Read())
                ' Each group id is appended after the seed, so groups 3 and 7 give "1, 3, 7" for
                ' the IN clause of the cabinet security filter.
                oSecurityGroup = oSecurityGroup & ", " & oReader.Item(0).ToString
            End While
            ' The reader must be closed before the command runs again on this connection.
            oReader.Close()

            'get yearfield
            oCommand.CommandType = CommandType.Text
            ' Every extra field whose lower-cased name contains "year" counts as a year field.
            oCommand.CommandText = "SELECT FieldName FROM ExtraField WHERE LOWER(ExtraField.FieldName) LIKE '%year%'"
            oCommand.Parameters.Clear()
            oReader = oCommand.ExecuteReader
            While (oReader.Read())
                If oYearField = "" Then
                    ' Names are lower-cased, have single quotes doubled and are wrapped in quotes,
                    ' so fields "Tax Year" and "Year's End" become 'tax year', 'year''s end'.
                    oYearField = "'" & Replace(LCase(oReader.Item(0).ToString), "'", "''") & "'"
                Else
                    oYearField = oYearField & ", '" & Replace(LCase(oReader.Item(0).ToString), "'", "''") & "'"
                End If
            End While
            oReader.Close()
            ' An empty IN () list would not parse, so when no field matches, the list holds a
            ' single empty literal instead.
            If oYearField = "" Then
                oYearField = "''"
            End If

            'get worktype field
            oCommand.CommandType = CommandType.Text
            ' Work type fields are gathered the same way, from names containing "work type" with
            ' its space.
            oCommand.CommandText = "SELECT FieldName FROM ExtraField WHERE LOWER(ExtraField.FieldName) LIKE '%work type%'"
            oCommand.Parameters.Clear()
            oReader = oCommand.ExecuteReader
            While (oReader.Read())
                If oWorkTypeField = "" Then
                    oWorkTypeField = "'" & Replace(LCase(oReader.Item(0).ToString), "'", "''") & "'"
                Else
                    oWorkTypeField = oWorkTypeField & ", '" & Replace(LCase(oReader.Item(0).ToString), "'", "''") & "'"
                End If
            End While
            oReader.Close()
            If oWorkTypeField = "" Then
                oWorkTypeField = "''"
            End If

            'get selected date from
            If Not sSelectedDateFilter = "" Then
                oSelectedDateFrom = sSelectedDateFilter
            ElseIf Not sDateFilter = "" Then
                oSelectedDateFrom = sDateFilter
            Else
                Dim date1 As DateTime = Now
                Dim date14 As DateTime = date1.AddDays(-14)
                oSelectedDateFrom = date14.ToString("dd/MM/yyyy")
            End If

            oCommand.CommandType = CommandType.Text

            ' Filename joins the title to the FileName extension taken from its first dot. For
            ' Title "Report" and FileName "scan.v2.pdf", the dot is at position 5 and the length
            ' is 11, so SUBSTRING takes 11 - 5 + 1 = 7 characters, ".v2.pdf", giving
            ' "Report.v2.pdf". CHARINDEX gives 0 when there is no dot and NULL for a NULL name.
            ' ISNULL turns NULL into the int 0, and the comparison with '' treats both cases as no
            ' extension. PayLoad is '' when SubPath or FileName is NULL.
            oCommand.CommandText = "SELECT DM_Document.DocumentId AS [Doc.Id], DM_document.Title + CASE WHEN ISNULL(CHARINDEX('.', [Filename]),'')<>'' THEN SUBSTRING([FileName], CHARINDEX('.', [Filename]), LEN([Filename]) - CHARINDEX('.', [Filename])+1) ELSE '' END AS Filename, " _
                                & "DM_DocumentVersion.VersionId AS Ver, " _
                                & "DM_DocumentVersion.DateModified, " _
                                & "DM_FilingCabinet.Name AS [Filing Cabinet], " _
                                & "DocumentExtraYear.Value AS YearValue, " _
                                & "DocumentExtraYear.FieldName AS YearField, " _
                                & "DocumentExtraWorkType.Value AS WorkTypeValue, " _
                                & "DocumentExtraWorkType.FieldName AS WorkTypeField, " _
                                & "ISNULL(DM_DocumentVersion.SubPath + '\' + DM_DocumentVersion.FileName,'') AS PayLoad " _
                                & "FROM DM_Document " _
                                & "INNER JOIN DM_DocumentVersion ON DM_Document.DocumentId = DM_DocumentVersion.DocumentId " _
                                & "INNER JOIN DM_FilingCabinet On DM_Document.FilingCabinetId = DM_FilingCabinet.FilingCabinetId " _
                                & "LEFT JOIN " _
                                & "(SELECT  ExtraValue.Value, DM_Document.DocumentId, ExtraField.FieldName FROM DM_Document" _
                                & " INNER JOIN DM_ExtraDocument ON DM_Document.DocumentId = DM_ExtraDocument.DocumentId" _
                                & " INNER JOIN ExtraValue ON ExtraValue.ExtraValueId = DM_ExtraDocument.ExtraValueId" _
                                & " INNER JOIN ExtraField ON ExtraField.ExtraFieldId = ExtraValue.ExtraFieldId" _
                                & " WHERE LOWER(ExtraField.FieldName) IN (" & oYearField & ")" _
                                & " GROUP BY ExtraValue.Value, DM_Document.DocumentId, ExtraField.FieldName" _
                                & ") DocumentExtraYear ON DM_Document.DocumentId = DocumentExtraYear.DocumentId " _
                                & "LEFT JOIN " _
                                & "(SELECT  ExtraValue.Value, DM_Document.DocumentId, ExtraField.FieldName FROM DM_Document" _
                                & " INNER JOIN DM_ExtraDocument ON DM_Document.DocumentId = DM_ExtraDocument.DocumentId" _
                                & " INNER JOIN ExtraValue ON ExtraValue.ExtraValueId = DM_ExtraDocument.ExtraValueId" _
                                & " INNER JOIN ExtraField ON ExtraField.ExtraFieldId = ExtraValue.ExtraFieldId" _
                                & " WHERE LOWER(ExtraField.FieldName) IN (" & oWorkTypeField & ")" _
                                & " GROUP BY ExtraValue.Value, DM_Document.DocumentId, ExtraField.FieldName" _
                                & ") DocumentExtraWorkType ON DM_Document.DocumentId = DocumentExtraWorkType.DocumentId " _
                                & "WHERE DM_Document.ContactId=@contactid AND DM_Document.IsTrashed <> 1 AND DM_Document.FilingCabinetId IN " _
                                & "(SELECT FilingCabinetID FROM DM_FilingCabinetSecurity " _
                                & "WHERE SecurityGroupID IN ( " & oSecurityGroup & " ) And CanRead = 1) " _
                                & "AND DM_DocumentVersion.DateCreated BETWEEN CONVERT(DATETIME, @dateFrom, 103) AND GETDATE()"

            ' The full SQL text, including the spliced group and field lists, is written to the
            ' report at level 0.
            writeReport(oCommand.CommandText, 0)
            writeReport("SQL ContactId..." & inContactId, 0)
            oCommand.Parameters.Clear()
            oCommand.Parameters.AddWithValue("@contactid", inContactId)
            oCommand.Parameters.AddWithValue("@dateFrom", oSelectedDateFrom)
            Dim oDocListDA As New SqlClient.SqlDataAdapter(oCommand)
            Dim oDocListDS As New DataSet
            ' The inner join to DM_DocumentVersion yields one row per version created in the date
            ' window. Each year or work type value on a document multiplies its rows further, so
            ' the count shown below counts these rows, not distinct documents. IsTrashed <> 1 also
            ' drops documents whose IsTrashed is NULL.
            oDocListDA.Fill(oDocListDS, "DocDetails")
            lblNumOfRecFromAE.Text = "Total number of documents: " & oDocListDS.Tables(0).Rows.Count
            GetAllDocumentList = oDocListDS
        Catch ex As Exception
            writeReport("GetAllDocumentList - Error: " & ex.Message, -1)
            Throw ex
        Finally
            oCommand.Dispose()
            oDB.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the Title from the first row found for the document id, or "" when none matches. The
    ''' LEFT JOIN can return one row per version, but each of those rows carries the same title.
    ''' </summary>
    Private Function GetDocumentTitle(ByVal inDocId As String) As String
        GetDocumentTitle = ""
        Dim oDB As New SqlClient.SqlConnection(_ValnevikAEConnectionString)
        Dim oCommand As New SqlClient.SqlCommand
        Dim oFilePath As String = ""
        Try
            oDB.Open()
            oCommand.Connection = oDB
            oCommand.CommandType = CommandType.Text
            oCommand.CommandText = "SELECT DM_document.Title as FileName FROM DM_Document " _
                                   & "LEFT JOIN DM_DocumentVersion ON DM_Document.DocumentId = DM_DocumentVersion.DocumentId " _
                                   & "WHERE DM_Document.DocumentId=@documentid"
            oCommand.Parameters.Clear()
            oCommand.Parameters.AddWithValue("@documentid", inDocId)
            Dim oReader As SqlClient.SqlDataReader = oCommand.ExecuteReader
            If oReader.Read() Then
                oFilePath = oReader.Item("FileName").ToString
            End If
            oReader.Close()

            GetDocumentTitle = oFilePath
        Catch ex As Exception
            writeReport("GetDocumentPath - Error: " & ex.Message, -1)
            Throw ex
        Finally
            oCommand.Dispose()
            oDB.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns SubPath\FileName for a version of the document, or "" when the document is missing.
    ''' SQL concatenation gives NULL when the document has no version or either part is NULL, and
    ''' DBNull.ToString yields "", so those cases also return "". There is no ORDER BY, so with
    ''' several versions the row read is whichever the server returns first.
    ''' </summary>
    Private Function GetDocumentPath(ByVal inDocId As String) As String
        GetDocumentPath = ""
        Dim oDB As New SqlClient.SqlConnection(_ValnevikAEConnectionString)
        Dim oCommand As New SqlClient.SqlCommand
        Dim oFilePath As String = ""
        Try
            oDB.Open()
            oCommand.Connection = oDB
            oCommand.CommandType = CommandType.Text
            oCommand.CommandText = "SELECT DM_DocumentVersion.SubPath + '\' + DM_DocumentVersion.FileName as FilePath FROM DM_Document " _
                                   & "LEFT JOIN DM_DocumentVersion ON DM_Document.DocumentId = DM_DocumentVersion.DocumentId " _
                                   & "WHERE DM_Document.DocumentId=@documentid"
            oCommand.Parameters.Clear()
            oCommand.Parameters.AddWithValue("@documentid", inDocId)
            Dim oReader As SqlClient.SqlDataReader = oCommand.ExecuteReader
            If oReader.Read() Then
                oFilePath = oReader.Item("FilePath").ToString
            End If
            oReader.Close()

            GetDocumentPath = oFilePath
        Catch ex As Exception
            writeReport("GetDocumentPath - Error: " & ex.Message, -1)
            Throw ex
        Finally
            oCommand.Dispose()
            oDB.Close()
        End Try
    End Function

    ''' <summary>
    ''' Applies a finished label edit to the store behind the current view: SCM categories, the
    ''' SharePoint library, or a local folder under the view's base path. Every exit, including
    ''' cancels and exceptions, passes through Finally, which switches label editing off and calls
    ''' RefreshApplication.
    ''' </summary>
    Private Sub FolderTreeView_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles FolderTreeView.AfterLabelEdit
        Dim sParPath As String
        Dim sNewFolderPath As String
        Dim sOldFolderPath As String
        Dim oDirectoryInf As DirectoryInfo
        Try
            ' EndEdit(False) ends the edit without cancelling it.
            e.Node.EndEdit(False)
            ' The first view flag that is set picks the base folder. The tablet and phone trees'
            ' root nodes hold their full device paths, so those views take none.
            If _bDisplayCloudView Then
                sParPath = CheckDirectory(sCloudPortalPath)
            ElseIf _bDisplayPBView Then
                sParPath = CheckDirectory(_PB_FolderPath)
            End If
            ' Parent.FullPath joins the node texts from the root using the tree's PathSeparator.
            ' Editing the root makes Parent Nothing, which lands in the Catch and cancels the
            ' edit. Outside the cloud and PB views sParPath stays Nothing, which VB string
            ' concatenation treats as empty.
            Dim sNodePath As String = e.Node.Parent.FullPath
            If Not bInvalidCharDetected Then
                If _bDisplaySCMView And iUseSCM = 1 Then

                    Dim iResult As Integer

                    ' Categories under a parent node with no Tag, or under the area node (the root,
                    ' whose Tag is the webspace id), have parent id "0", as the service keeps a
                    ' top-level category. The other node Tags hold category ids.
                    Dim sParentCatId As String = "0"
                    sOldFolderPath = e.Node.Text
                    sNewFolderPath = e.Label
                    ' Only the root has no parent, so a Nothing Parent.Parent marks the area node.
                    If Not e.Node.Parent.Tag Is Nothing And Not e.Node.Parent.Parent Is Nothing Then
                        sParentCatId = e.Node.Parent.Tag
                    End If

                    ' A label together with a Tagged node means an existing category was edited;
                    ' e.Label is Nothing when the user cancels the edit.
                    If Not sNewFolderPath Is Nothing And Not e.Node.Tag Is Nothing Then
                        ' The SCM client is created on first use from the configured URI and
                        ' credentials, then kept for later edits.
                        If oScmMelrilix Is Nothing Then
                            oScmMelrilix = New SCMLib.SCMCCHClass(sSCMUri, sSCMUsername, sSCMPassword)
                        End If

                        Console.WriteLine(FolderTreeView.TopNode.Tag)
                        Console.WriteLine(sNodePath)
                        Console.WriteLine("WebspaceId: " & FolderTreeView.TopNode.Tag & ", Cat Name: " & e.Node.Parent.Text & "/" & sNewFolderPath & ", " & String.Empty & ", ParentId: " & e.Node.Parent.Tag)
                        ' If a category with the old name is still found under the same parent, it
                        ' is renamed in place using the node's Tag as its id. Otherwise a category
                        ' with the new name is created under that parent. In both cases the node
                        ' is left as edited.
                        If Not oScmMelrilix.GetFolderIdFromName(FolderTreeView.TopNode.Tag, sOldFolderPath, sParentCatId) = "" Then 'Update
                            iResult = oScmMelrilix.UpdateCategory(FolderTreeView.TopNode.Tag, e.Node.Tag, sNewFolderPath, sParentCatId)
                            Console.WriteLine(iResult)
                            Exit Sub
                        Else
                            iResult = oScmMelrilix.CreateNewCategory(FolderTreeView.TopNode.Tag, sNewFolderPath, String.Empty, sParentCatId)
                            Console.WriteLine(iResult)
                            Exit Sub
                        End If
                    Else
                        ' The remaining cases create a category under a free name. The base is the
                        ' old text when no label was given and the typed label otherwise, tried
                        ' bare first and then with (1), (2) and so on. If "Invoices" and
                        ' "Invoices(1)" already exist, the loop settles on "Invoices(2)".
                        Dim bCheckNameExists As Boolean = True
                        Dim iCounter As Integer = 0
                        Dim sNewNameCat As String = ""
                        Do While bCheckNameExists
                            If Not e.Node.Tag Is Nothing And sNewFolderPath Is Nothing Then
                                If sNewNameCat = "" Then
                                    sNewNameCat = sOldFolderPath
                                Else
                                    sNewNameCat = sOldFolderPath & "(" & iCounter & ")"
                                End If
                            ElseIf e.Node.Tag Is Nothing And Not sNewFolderPath Is Nothing Then
                                If sNewNameCat = "" Then
                                    sNewNameCat = sNewFolderPath
                                Else
                                    sNewNameCat = sNewFolderPath & "(" & iCounter & ")"
                                End If
                            ElseIf e.Node.Tag Is Nothing And sNewFolderPath Is Nothing Then
                                If sNewNameCat = "" Then
                                    sNewNameCat = sOldFolderPath
                                Else
                                    sNewNameCat = sOldFolderPath & "(" & iCounter & ")"
                                End If
                            End If
                            If Not oScmMelrilix.GetFolderIdFromName(FolderTreeView.TopNode.Tag, sNewNameCat, sParentCatId) = "" Then
                                iCounter += 1
                            Else
                                bCheckNameExists = False
                            End If
                        Loop
                        iResult = oScmMelrilix.CreateNewCategory(FolderTreeView.TopNode.Tag, sNewNameCat, String.Empty, sParentCatId)
                        Console.WriteLine(iResult)
                        ' EndEdit(True) discards the typed text, so the node keeps its old label
                        ' even when the category took the typed name or a numbered one.
                        e.Node.EndEdit(True)
                        Exit Sub
                    End If
                Else

                    ' Old and new paths share the base folder and the parent's path, both passed
                    ' through CheckDirectory. They differ only in the last segment: the node's
                    ' current text versus the typed label.
                    sOldFolderPath = sParPath & CheckDirectory(sNodePath) & e.Node.Text
                    sNewFolderPath = sParPath & CheckDirectory(sNodePath) & e.Label
                    If Not e.Label Is Nothing Then ' we are good to go.
                        If _bDisplaySPView Then
                            ' The SharePoint tree's paths are the library's: a folder the listing
                            ' named is renamed there, a new node's folder is made there.
                            If e.Node.Name = "" Then _oSharepoint.CheckAndCreateFolder(sNewFolderPath) Else _oSharepoint.RenameFolder(sOldFolderPath, sNewFolderPath)
                        ElseIf IO.Directory.Exists(sOldFolderPath) Then
                            ' FileSystem.RenameDirectory takes only the new name, not a path, so
                            ' the label is passed alone and the folder stays in the same parent.
                            RenameDirectory(sOldFolderPath, e.Label)
                        ElseIf Not IO.Directory.Exists(sNewFolderPath) Then
                            ' When the old folder does not exist, the node is treated as new and
                            ' its folder is created at the new path. If that path already exists,
                            ' nothing is done.
                            oDirectoryInf = IO.Directory.CreateDirectory(sNewFolderPath)
                            If oDirectoryInf Is Nothing Then
                                Throw New Exception("Can not create directory")
                            End If
                        End If
                    Else
                        ' No label means the edit was cancelled, so nothing is written and the
                        ' node keeps its text.
                        e.Node.EndEdit(True)
                    End If
                    Exit Sub
                End If
            Else
                ' Setting CancelEdit restores the node's previous text when an invalid character
                ' was detected.
                e.CancelEdit = True
                Exit Sub
            End If
        Catch ex As Exception
            ' Any failure, including editing a root node that has no parent, cancels the edit and
            ' shows the message; nothing is logged here.
            e.CancelEdit = True
            MsgBox(ex.Message)
        Finally
            ' Label editing is switched off after every edit, so it must be enabled again before
            ' the next one.
            FolderTreeView.LabelEdit = False
            RefreshApplication()
        End Try
    End Sub

#End Region

End Class
