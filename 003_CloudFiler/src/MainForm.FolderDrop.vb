Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports SCMLib.SCMCCHClass
Imports SCMLib.BpsClass
Imports pdfviewercontrol
Imports System.IO
Imports System.Runtime.InteropServices

Imports Word = Microsoft.Office.Interop.Word
Imports Excel = Microsoft.Office.Interop.Excel

Imports Redemption
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Declaration "

    ''' <summary>
    ''' The drop handler checks these in the order Cloud, Ipad, PB, Iphone, SCM, SP and acts on the
    ''' first one set. With none set, a dropped file is not copied but the tree is still refreshed.
    ''' Folder drops copy only in the first four views.
    ''' </summary>
    Private _bDisplayCloudView, _
            _bDisplayIpadView, _
            _bDisplayIphoneView, _
            _bDisplayPBView, _
            _bDisplaySCMView, _
            _bDisplaySPView As Boolean

#End Region

#Region " Handles Methods "

    'Handles when the user drop something on the folder tree
    Private Sub FolderTreeView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FolderTreeView.DragDrop

        'Set the action mode
        Dim bIsFile As Boolean = False

        'Set action
        e.Effect = DragDropEffects.Copy

        ' A source path that is neither an existing file nor an existing folder leaves bIsFile
        ' False, so it takes the folder branch and ends in the folder error or the SCM "not
        ' allowed" message. FileInfo.CopyTo without the overwrite flag throws when the target file
        ' already exists, which also lands in this Catch. Because the Catch does not rethrow, the
        ' cursor reset after End Try always runs.
        Try
            'Set Cursor
            Me.Cursor = Cursors.AppStarting

            'Test if file exists and set up the action mode
            If File.Exists(_sSelectedFileToCopy) Then

                'Set action mode
                bIsFile = True

            ElseIf Directory.Exists(_sSelectedFileToCopy) Then

                'Set action mode
                bIsFile = False

            End If

            'Confirmation
            If bIsFile Then

                'Confirm see if the user want to copy the files
                If MsgBox("Upload the selected file?", MsgBoxStyle.YesNo, "Upload file") = MsgBoxResult.Yes Then

                    'Test if file exists
                    If File.Exists(_sSelectedFileToCopy) Then

                        'Display message
                        writeReport("Processing dropped file... please wait!", 0)

                        ' Get the file
                        Dim oFile As New FileInfo(_sSelectedFileToCopy)

                        ' Get the mouse point
                        Dim oPoint As Point = FolderTreeView.PointToClient(New Point(e.X, e.Y))

                        ' Get the node at the specified point
                        Dim oDestNode As TreeNode = FolderTreeView.GetNodeAt(oPoint)

                        ' If it is nothing then the user dropped onto the top node
                        If oDestNode Is Nothing Then oDestNode = FolderTreeView.TopNode

                        'Test if this is Cloud View
                        If _bDisplayCloudView Then

                            'Display message
                            writeReport("Uploading file to Portal ... please wait!", 0)

                            'Verify if the destination path exists
                            If IO.Directory.Exists(CheckDirectory(sCloudPortalPath) & oDestNode.FullPath) Then
                                'Copy the file
                                oFile.CopyTo(CheckDirectory(CheckDirectory(sCloudPortalPath) & oDestNode.FullPath) & _sSelectedFilenameToCopy)

                                'Write to undo list (the copy's full path, under the cloud folder, for Undo to delete)
                                WriteUndoList(CheckDirectory(CheckDirectory(sCloudPortalPath) & oDestNode.FullPath) & oFile.Name)
                            End If

                            'Display message
                            writeReport("Uploading file to Portal ... done!", 0)

                        ElseIf _bDisplayIpadView Then 'Test if this is Ipad View

                            'Display message
                            writeReport("Uploading file to Tablet ... please wait!", 0)

                            'Verify if the destination path exists
                            If IO.Directory.Exists(CheckDirectory(oDestNode.FullPath)) Then
                                'Copy the file
                                oFile.CopyTo(CheckDirectory(CheckDirectory(oDestNode.FullPath)) & _sSelectedFilenameToCopy)

                                'Write to undo list
                                WriteUndoList(CheckDirectory(oDestNode.FullPath) & oFile.Name)
                            End If

                            'Display message
                            writeReport("Uploading file to Tablet ... done!", 0)

                        ElseIf _bDisplayPBView Then 'Test if this is PB View

                            'Display message
                            writeReport("Uploading file to Paper Buster ... please wait!", 0)

                            'Verify if the destination path exists
                            If IO.Directory.Exists(CheckDirectory(_PB_FolderPath)) Then
                                'Copy the file
                                oFile.CopyTo(CheckDirectory(CheckDirectory(_PB_FolderPath)) & _sSelectedFilenameToCopy)

                                'Write to undo list
                                WriteUndoList(CheckDirectory(CheckDirectory(_PB_FolderPath)) & _sSelectedFilenameToCopy)
                            End If

                            'Display message
                            writeReport("Uploading file to Paper Buster ... done!", 0)

                        ElseIf _bDisplayIphoneView Then 'Test if this is Iphone view

                            'Display message
                            writeReport("Uploading file to Smart Phone ... please wait!", 0)

                            'Verify if the destination path exists
                            If IO.Directory.Exists(CheckDirectory(oDestNode.FullPath)) Then
                                'Copy the file
                                oFile.CopyTo(CheckDirectory(CheckDirectory(oDestNode.FullPath)) & _sSelectedFilenameToCopy)

                                'Write to undo list
                                WriteUndoList(CheckDirectory(oDestNode.FullPath) & oFile.Name)
                            End If

                            'Display message
                            writeReport("Uploading file to Smart Phone ... done!", 0)

                        ElseIf _bDisplaySCMView Then 'Test if this is SCM view

                            'Init variable
                            Dim bSentEmail As Boolean = False

                            'Verify that the destination node is not a Webspace folder
                            If Not CheckWebspace(oDestNode.Name, False) Then
                                'Display profile dialog
                                FileProfileDialog.PROFILEFILENAME = _sSelectedFilenameToCopy   'set file name 
                                FileProfileDialog.PROFILEWEBSPACE = oDestNode.FullPath   'set webspace 
                                ' Every occurrence of the parent's text is removed from the node's
                                ' text, e.g. "Tax Returns" under "Tax" gives " Returns" with the
                                ' leading space kept. A node without a parent throws here and
                                ' lands in the outer Catch.
                                FileProfileDialog.PROFILESUBFOLDER = Replace(oDestNode.Text, oDestNode.Parent.Text, "")   'set the subfolder only
                                ' The description and both date fields are cleared after this
                                ' block whether the dialog was accepted, the upload succeeded or
                                ' no connection exists. Any notification setting other than
                                ' ALWAYS, or PROMPT answered Yes, requests no email.
                                If FileProfileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                                    'Check if we are connected
                                    If Not oScmMelrilix Is Nothing Then

                                        'Test if email notification is activated
                                        If sSCMNotification = SCMNOTIFICATIONS.ALWAYS Then
                                            'Send mail
                                            bSentEmail = True
                                        ElseIf sSCMNotification = SCMNOTIFICATIONS.PROMPT Then
                                            'Confirm see if the user want to sent email notification
                                            If MsgBox("Sent notification email?", MsgBoxStyle.YesNo, "Prompt Notification") = MsgBoxResult.Yes Then
                                                'Send mail
                                                bSentEmail = True
                                            End If
                                        ElseIf sSCMNotification = SCMNOTIFICATIONS.DONOT Then
                                            'Do not send mail
                                            bSentEmail = False
                                        End If

                                        'Set Cursor
                                        Me.Cursor = Cursors.AppStarting

                                        'Display message
                                        SetStatusLabel("Uploading file to the CCH Portal... please wait!")
                                        ' The title passed is the chosen name with every
                                        ' occurrence of the source file's extension removed, so
                                        ' "report.pdf" becomes "report". Replace compares
                                        ' case-sensitively by default, so an extension of ".PDF"
                                        ' leaves "report.pdf" unchanged. A False result writes no
                                        ' further message.
                                        writeReport("Uploading file to the CCH Portal... please wait!", 0)

                                        'Upload the file
                                        If oScmMelrilix.UploadFile(oFile.FullName, _
                                                           oDestNode.Tag, _
                                                           oSCMNodes.Tag, _
                                                           Replace(_sSelectedFilenameToCopy, oFile.Extension, ""), _
                                                           sSCMFileDescr, _
                                                           FormatDateTime(sSCMStartDate, DateFormat.GeneralDate), _
                                                           FormatDateTime(sSCMEndDate, DateFormat.GeneralDate), _
                                                           bSentEmail, _
                                                           System.IO.Path.Combine(oDestNode.Text, _sSelectedFilenameToCopy)) Then
                                            'Display message
                                            writeReport("File sucessfully uploaded to CCH Portal", 0)

                                            'Display message
                                            SetStatusLabel("Uploading file to the CCH Portal... success")
                                        End If

                                    End If

                                End If

                                'Reset description field
                                sSCMFileDescr = ""
                                'Reset start date field
                                sSCMStartDate = Nothing
                                'Reset end date field
                                sSCMEndDate = Nothing
                            Else
                                'Display message
                                writeReport("File cannot be upload on Webspace folder, only on Webspace subfolder!", -1)

                                'Display message
                                MsgBox("File cannot be upload on Webspace folder, only on Webspace subfolder!", MsgBoxStyle.OkOnly, "Upload file")

                            End If

                        ElseIf _bDisplaySPView Then 'Test if this is Sharepoint view

                            'Display destination folder path
                            Console.WriteLine(oDestNode.FullPath)

                            'Display message
                            SetStatusLabel("Uploading file to the Sharepoint server... please wait!")
                            ' Failures are caught here rather than in the outer handler, so the
                            ' node expansion, undo flag reset and refresh below still run after a
                            ' failed upload. The tree path is passed as the destination folder on
                            ' the server.
                            writeReport("Uploading file to the Sharepoint server... please wait!", 0)

                            'Error Handling
                            Try

                                ' Upload the file to the sharepoint server
                                If _oSharepoint.UploadDocument(oFile.FullName, oDestNode.FullPath, oFile.Name, False, False) Then
                                    'Display message
                                    writeReport("Uploading file to Sharepoint server ... success", -1)
                                End If

                            Catch ex As Exception
                                'Display error message
                                writeReport("Problem uploading file to Sharepoint server, error: " & ex.Message, -1)
                                MsgBox("Problem uploading file to Sharepoint server, error: " & ex.Message, MsgBoxStyle.OkOnly, "Upload file")
                            End Try

                        End If

                        ' Expand the node
                        For Each node As TreeNode In Me.FolderTreeView.TopNode.Nodes
                            ' TopNode is the first fully visible node, so it changes with
                            ' scrolling; both the fallback drop target above and this loop start
                            ' from it. Only its direct children are compared, so a drop on a
                            ' deeper folder is not expanded here.
                            If node.FullPath = oDestNode.FullPath Then
                                node.ExpandAll()
                            End If
                        Next

                        'Reset flag
                        bUndoFileIsEmpty = False

                        'Refresh application
                        RefreshApplication()

                    Else 'Error message
                        'Write to log
                        writeReport("FolderTreeView_DragDrop - Error: There is a problem with the file you trying to upload Please make sure the file exists and you have access to it and try again", -1)
                        ' Caught by this method's own Catch, which logs it a second time and shows
                        ' it in a message box.
                        Throw New Exception("There is a problem with the file you trying to upload" & vbCrLf &
                                             "Please make sure the file exists and you have access to it and try again")
                    End If
                End If
            Else

                'Test if SCM view is activated only files are allowed
                If Not _bDisplaySCMView Then
                    'Confirm see if the user want to copy the files
                    If MsgBox("Upload the selected folder?", MsgBoxStyle.YesNo, "Upload folder") = MsgBoxResult.Yes Then

                        'Test if file exists
                        If Directory.Exists(_sSelectedFileToCopy) Then

                            ' Get the folder
                            Dim oFolder As New DirectoryInfo(_sSelectedFileToCopy)

                            ' Get the mouse point
                            Dim oPoint As Point = FolderTreeView.PointToClient(New Point(e.X, e.Y))

                            ' Get the node at the specified point
                            Dim oDestNode As TreeNode = FolderTreeView.GetNodeAt(oPoint)

                            ' If it is nothing then the user dropped onto the top node
                            If oDestNode Is Nothing Then oDestNode = FolderTreeView.TopNode

                            'Test if this is Cloud View
                            If _bDisplayCloudView Then
                                ' The target is built from sCloudPortalPath, the node path and the
                                ' chosen name. CopyDirectory creates it and, without the overwrite
                                ' flag, raises an IOException for files that already exist there.
                                ' In PB view only _PB_FolderPath decides the target, not the drop
                                ' node.
                                Console.WriteLine(CheckDirectory(CheckDirectory(sCloudPortalPath) & oDestNode.FullPath) & _sSelectedFilenameToCopy)
                                'Verify if the destination path exists
                                If IO.Directory.Exists(CheckDirectory(sCloudPortalPath) & oDestNode.FullPath) Then
                                    'Copy the folder
                                    My.Computer.FileSystem.CopyDirectory(oFolder.FullName, CheckDirectory(CheckDirectory(sCloudPortalPath) & oDestNode.FullPath) & _sSelectedFilenameToCopy)

                                    'Write to undo list
                                    WriteUndoList(CheckDirectory(CheckDirectory(sCloudPortalPath) & oDestNode.FullPath) & oFolder.Name)
                                End If

                            ElseIf _bDisplayIpadView Then 'Test if this is Ipad View
                                'Verify if the destination path exists
                                If IO.Directory.Exists(CheckDirectory(oDestNode.FullPath)) Then
                                    'Copy the folder
                                    My.Computer.FileSystem.CopyDirectory(oFolder.FullName, CheckDirectory(CheckDirectory(oDestNode.FullPath)) & _sSelectedFilenameToCopy)

                                    'Write to undo list
                                    WriteUndoList(CheckDirectory(oDestNode.FullPath) & oFolder.Name)
                                End If

                            ElseIf _bDisplayPBView Then 'Test if this is PB View
                                'Verify if the destination path exists
                                If IO.Directory.Exists(CheckDirectory(_PB_FolderPath)) Then
                                    'Copy the folder
                                    My.Computer.FileSystem.CopyDirectory(oFolder.FullName, CheckDirectory(CheckDirectory(_PB_FolderPath)) & _sSelectedFilenameToCopy)

                                    'Write to undo list
                                    WriteUndoList(CheckDirectory(CheckDirectory(_PB_FolderPath)) & _sSelectedFilenameToCopy)
                                End If

                            ElseIf _bDisplayIphoneView Then 'Test if this is Iphone view
                                'Verify if the destination path exists
                                If IO.Directory.Exists(CheckDirectory(oDestNode.FullPath)) Then
                                    'Copy the folder
                                    My.Computer.FileSystem.CopyDirectory(oFolder.FullName, CheckDirectory(CheckDirectory(oDestNode.FullPath)) & _sSelectedFilenameToCopy)

                                    'Write to undo list
                                    WriteUndoList(CheckDirectory(oDestNode.FullPath) & oFolder.Name)
                                End If
                            End If

                            ' Expand the node
                            For Each node As TreeNode In Me.FolderTreeView.TopNode.Nodes
                                If node.FullPath = oDestNode.FullPath Then
                                    node.ExpandAll()
                                End If
                            Next

                            'Reset flag
                            bUndoFileIsEmpty = False

                            'Refresh application
                            RefreshApplication()

                        Else 'Error message
                            'Write to log
                            writeReport("FolderTreeView_DragDrop - Error: There is a problem with the folder you trying to upload Please make sure the folder exists and you have access to it and try again", -1)
                            ' Same flow as the file error above.
                            Throw New Exception("There is a problem with the folder you trying to upload" & vbCrLf &
                                                 "Please make sure the folder exists and you have access to it and try again")
                        End If
                    End If
                Else 'Folder and file are not allowed 
                    'Display error message
                    MsgBox("Folder upload are not allowed on this view!", MsgBoxStyle.OkOnly, "Upload folder")

                End If
            End If

            'Hide the tooltip
            ToolTipSelectedNode.Hide(Me)

            'Reset
            sSelectedFileCurrentlyDragged = ""

        Catch ex As Exception

            'Write to log
            writeReport("FolderTreeView_DragDrop - Error: " & ex.Message, -1)

            MsgBox(ex.Message)

        End Try

        'Reset cursor
        Me.Cursor = Cursors.Default
    End Sub

    'Handles when the item is the tree folder
    Private Sub FolderTreeView_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FolderTreeView.DragOver


        ' SelectedNode is cleared first so that hovering over empty space leaves no node
        ' highlighted. The tooltip appears only over a node, 10 px right of and 10 px above the
        ' cursor, for up to 10 seconds. ShowAlways keeps it visible even when the form is
        ' inactive.
        Try

            'Reset folder
            FolderTreeView.SelectedNode = Nothing

            ' Set Action
            e.Effect = DragDropEffects.Copy

            ' Get Location
            Dim oPoint As Point = Me.FolderTreeView.PointToClient(Cursor.Position)

            ' Get the node at the specified point
            Dim oNode As TreeNode = FolderTreeView.GetNodeAt(oPoint)

            ' If is nothing then the user dropped onto the top node
            If Not oNode Is Nothing Then

                'Set new selected node
                FolderTreeView.SelectedNode = oNode

                'Set show always to true
                ToolTipSelectedNode.ShowAlways = True

                'Set tooltip 
                ToolTipSelectedNode.Show(sSelectedFileCurrentlyDragged, FolderTreeView, FolderTreeView.PointToClient(Cursor.Position).X + 10, FolderTreeView.PointToClient(Cursor.Position).Y - 10, 10000)

            End If

        Catch ex As Exception

            'Write to log
            writeReport("FolderTreeView_DragOver - Error: " & ex.Message, -1)

            MsgBox(ex.Message)

        End Try

    End Sub

#End Region

    'Function to test connection to VALNEVIK AE database
    Private Function TestConnection() As Boolean
        'Initialize function value 
        TestConnection = False

        'Declare connection
        Dim conValnevikAE As New SqlClient.SqlConnection(_ValnevikAEConnectionString)


        'Try to open connection
        Try
            'Open connection
            conValnevikAE.Open()

            'Ensure connection is working ok
            If conValnevikAE.State = ConnectionState.Open Then TestConnection = True

            'Send error
        Catch ex As System.Exception

            'Write to log
            writeReport("TestConnection - Error: " & ex.Message, -1)

            ' Open failures are logged and rethrown, so False comes back only if Open returns
            ' without the state being Open.
            Throw ex

            'Always
        Finally
            'Close connection
            conValnevikAE.Close()
        End Try

        Return TestConnection

    End Function

    'Function to read contact ID values from VALNEVIK AE database
    Private Function GetContactID(ByVal inClientCode As String) As String
        'Initialize function variable 
        GetContactID = ""

        'Declare connection
        Dim conValnevikAE As New SqlClient.SqlConnection(_ValnevikAEConnectionString)
        ' Returns the ContactID from the first row for the client code, or "" when no row matches
        ' or the value is NULL.
        Dim cmdValnevikAE As New SqlClient.SqlCommand

        'Try to open connection
        Try
            'Open connection
            conValnevikAE.Open()

            'Ensure connection is working ok
            With cmdValnevikAE
                .Connection = conValnevikAE
                .CommandType = CommandType.Text
                .CommandText = "SELECT ContactID FROM dbo.ClientSupplier WHERE ClientCode=@clientcode"
                .Parameters.Clear()
                .Parameters.AddWithValue("@clientcode", inClientCode)
            End With

            'Execute command
            Dim dtrValnevikAE As SqlClient.SqlDataReader = cmdValnevikAE.ExecuteReader

            'Read the first row in the ResultSet 
            If dtrValnevikAE.Read() Then
                GetContactID = dtrValnevikAE(0).ToString
            End If

            'Close data reader
            dtrValnevikAE.Close()

            'Send error
        Catch ex As System.Exception

            'Write to log
            writeReport("GetContactID - Error: " & ex.Message, -1)

            Throw ex

            'Always
        Finally
            'Dispose command 
            cmdValnevikAE.Dispose()

            'Close connection
            conValnevikAE.Close()
        End Try

        Return GetContactID

    End Function

    'Function to read ClientCode from Config view
    Private Function GetClientIdFromConfigFields(ByVal inFieldValue As String) As String

        Dim oConfigFields As String()
        Dim oDisplayFields As String()
        Dim oConfigValue As String
        Dim iCount As Integer
        Dim sSQLFilterString As String
        Dim oConfigViewConnection As OdbcConnection
        Dim oConfigViewCommand As OdbcCommand
        Dim oDataReaderConfigView As OdbcDataReader
        Dim oResult As String
        Dim oFilterValues As New List(Of String)

        ' Created before the Try so the Finally can close it. Close on a connection that was never
        ' opened does nothing, which is the case when no client is selected.
        oConfigViewConnection = New OdbcConnection("DSN=" & sDsn & "; Uid=" & sDsnLogin & "; Pwd=" & sDsnPassword)
        oConfigViewCommand = New Odbc.OdbcCommand
        oResult = ""
        sSQLFilterString = ""

        Try

            'Test if combo selection is not nothing 
            If ComboBoxClientList.SelectedItem IsNot Nothing Then

                'Display message
                SetStatusLabel("Getting client details ...")

                'Write to log
                writeReport("Loading client code ...", 0)

                'Spit fields into array
                oDisplayFields = Split(ComboBoxClientList.SelectedItem, ";")

                'Get configuration fields
                oConfigFields = Split(sDataFields, ",")

                'Set up message
                SetStatusLabel("Preparing filters ...")

                writeReport("Preparing filter ...", 0)

                'Loop through the configuration fields and build the filter condition
                For Each oConfigValue In oConfigFields

                    'Add the field condition with its value as a parameter
                    sSQLFilterString = sSQLFilterString & " " & Trim(oConfigValue) & "=?"
                    ' Display parts are paired with config fields by position, so the selected
                    ' item needs at least as many ";"-separated parts as sDataFields has
                    ' ","-separated names, or this index throws and the error is rethrown.
                    ' Example: sDataFields "LName,FName" and item "Brown;Ann" give " LName=? AND
                    ' FName=?" with the values "Brown" and "Ann" after oRegEx removes its matches.
                    oFilterValues.Add(oRegEx.Replace(Trim(oDisplayFields(iCount)), ""))
                    'Test if this is the last value 
                    If iCount <> UBound(oConfigFields) Then 'it doesn't match then add 'and' command
                        sSQLFilterString = sSQLFilterString & " AND "
                    End If

                    'increment cursor
                    iCount = iCount + 1

                Next

                'Open the connection
                oConfigViewConnection.Open()

                'Set view
                oConfigViewCommand.Connection = oConfigViewConnection
                oConfigViewCommand.CommandType = CommandType.Text
                ' Only the values are parameters; sTableView and the field names from sDataFields
                ' go into the SQL text as they are. An empty sDataFields still splits into one
                ' blank field name, giving " =?".
                oConfigViewCommand.CommandText = "SELECT ClientCode FROM " & sTableView & " WHERE " & sSQLFilterString
                oConfigViewCommand.Parameters.Clear()

                'Set the filter values
                For Each sFilterValue As String In oFilterValues
                    ' OdbcCommand binds "?" placeholders by position and ignores the name, so the
                    ' values must be added in the same order as the fields in the filter string.
                    ' That is why they are collected in oFilterValues while the string is built.
                    oConfigViewCommand.Parameters.AddWithValue("?", sFilterValue)
                Next

                'Execute command
                oDataReaderConfigView = oConfigViewCommand.ExecuteReader

                'Read the first row in the ResultSet 
                If oDataReaderConfigView.Read() Then
                    ' Only the first matching row is used; a NULL ClientCode becomes "" like no
                    ' match.
                    oResult = oDataReaderConfigView(0).ToString
                End If

                'Close data reader
                oDataReaderConfigView.Close()

            End If

            'Send error
        Catch ex As Exception

            'Write to log
            writeReport("GetClientIdFromConfigFields - Error: " & ex.Message, -1)

            Throw ex

            'Always
        Finally

            'Always
            oConfigViewCommand.Dispose()

            'Close connection 
            oConfigViewConnection.Close()

        End Try

        ' Empty when nothing is selected in the combo box.
        Return oResult

    End Function

    'Subroutine to load contact details
    Private Function SetContactDetailsUsingFolders(Optional ByVal inSpecificContactFolder As String = "") As String

        'Declare variable 
        Dim sPath As String = ""
        Dim sClientDirectory As String = ""
        Dim oCache As Windows.Forms.AutoCompleteStringCollection

        'Create new autocomplete collection
        oCache = New AutoCompleteStringCollection
        Dim oClientDirectory As DirectoryInfo = Nothing

        Try

            'Empty list
            ComboBoxClientList.Items.Clear()

            'Path + Inheritance group path
            If inSpecificContactFolder <> "" Then
                ' An empty argument lists the root folder itself. Directory.GetDirectories throws
                ' when sPath is missing; the list has already been cleared, so it stays empty and
                ' the error is only shown.
                sPath = CheckDirectory(sClientFolderPathFromFile) & inSpecificContactFolder
            ElseIf inSpecificContactFolder = "" Then
                'Set Path
                sPath = sClientFolderPathFromFile
            End If

            'Get subdirectories
            For Each sClientDirectory In Directory.GetDirectories(sPath)

                'Create the new client object 
                oClientDirectory = New DirectoryInfo(sClientDirectory)
                ' Only folder names, not full paths, go into the list and the autocomplete cache.
                ComboBoxClientList.Items.Add(oClientDirectory.Name)

                'Add to cache
                oCache.Add(oClientDirectory.Name)

                'Reset object 
                oClientDirectory = Nothing
            Next

            'Set up source and mode
            ComboBoxClientList.AutoCompleteSource = AutoCompleteSource.CustomSource
            ComboBoxClientList.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            ComboBoxClientList.AutoCompleteCustomSource = oCache

            'Reselect the previously selected client
            If sSelectedClientOnTheList <> "" Then
                ComboBoxClientList.SelectedItem = sSelectedClientOnTheList
                ' A remembered selection wins and sParam is not consulted.
                Exit Function
            End If

            ' The path in sParam is used only when nothing is remembered and _UseClientList is not
            ' "0".
            If sSelectedClientOnTheList = "" And sParam <> "" And _UseClientList <> "0" Then

                Dim strArray As String() = Nothing
                ' A separator counts only after the first character. Backslash is checked first,
                ' so a value containing both kinds splits on backslashes only. "C:\Clients\Brown"
                ' selects by "Brown".
                If (sParam.IndexOfAny(CType("\", Char())) > 0) Then
                    strArray = sParam.Split(New Char() {"\"c})
                ElseIf (sParam.IndexOfAny(CType("/", Char())) > 0) Then
                    strArray = sParam.Split(New Char() {"/"c})
                End If
                If strArray IsNot Nothing Then
                    ' FindString takes the first item that starts with the text, ignoring case, so
                    ' "Bro" matches "Brown". With no match it returns -1, which clears the
                    ' selection and skips the display.
                    ComboBoxClientList.SelectedIndex = ComboBoxClientList.FindString(strArray(UBound(strArray)))
                    If ComboBoxClientList.SelectedItem IsNot Nothing Then
                        DisplaySelectedClientDocument(ComboBoxClientList.SelectedItem)
                    End If
                End If
            End If

            'Send error
        Catch ex As Exception

            'Write to log
            writeReport("SetContactDetailsUsingFolders - Error: " & ex.Message, -1)

            MsgBox("SetContactDetailsUsingFolders - Error: " & ex.Message)
        End Try


    End Function

    'Subroutine to load contact details
    Private Function GetContactDetails(ByVal inContactId As String) As TreeNode

        'Declare connection
        Dim conValnevikAE As New SqlClient.SqlConnection(_ValnevikAEConnectionString)
        Dim cmdValnevikAE As New SqlClient.SqlCommand
        Dim oContactNodeExt As TreeNode = Nothing

        ' An empty contact ID returns Nothing without opening a connection; no matching row also
        ' returns Nothing.
        Try

            'Test if is not null
            If inContactId <> "" Then

                'Try to open connection
                Try

                    'Open connection
                    conValnevikAE.Open()

                    'Ensure connection is working ok
                    With cmdValnevikAE
                        .Connection = conValnevikAE
                        .CommandType = CommandType.Text
                        ' DisplayName reads "LName,Pref Fname (ClientCode)" with no space after
                        ' the comma, e.g. Brown, Ms, Ann and BRO01 give "Brown,Ms Ann (BRO01)".
                        ' When Pref and Fname are both NULL, NULLIF turns the empty middle into
                        ' NULL, the comma drops out and the result is "Brown (BRO01)". Under the
                        ' default CONCAT_NULL_YIELDS_NULL setting, a NULL LName or ClientCode
                        ' makes the whole value NULL, which ToString below turns into an empty
                        ' node text. The left join returns one row per child client whose
                        ' ParentClientID matches, so a parent client repeats; only the first row
                        ' is read.
                        .CommandText = "SELECT" & vbTab & "ClientSupplier.ClientId AS Id, " &
                                        "Contact.LName + ISNULL(',' + NULLIF(ISNULL(Pref+' ','') + ISNULL(Fname,''),''),'') + ' (' + dbo.ClientSupplier.ClientCode + ')' as DisplayName " &
                                        "FROM ClientSupplier INNER JOIN Contact ON ClientSupplier.ContactId = Contact.ContactId " &
                                        "LEFT OUTER JOIN (SELECT ParentClientID, ClientCode FROM dbo.ClientSupplier) GroupId ON dbo.ClientSupplier.ClientID = GroupId.ParentClientID " &
                                        "WHERE ClientSupplier.ContactID=@contactid ORDER BY Contact.LName,Contact.FName"
                        .Parameters.Clear()
                        .Parameters.AddWithValue("@contactid", inContactId)
                    End With

                    'Execute command
                    Dim dtrValnevikAE As SqlClient.SqlDataReader = cmdValnevikAE.ExecuteReader

                    'Read the first row in the ResultSet 
                    If dtrValnevikAE.Read() Then
                        'Add the client detail in the treeview
                        oContactNodeExt = New TreeNode(dtrValnevikAE("DisplayName").ToString)
                    End If

                    'Close data reader
                    dtrValnevikAE.Close()

                    'Send error
                Catch ex As Exception

                    'Write to log
                    writeReport("GetContactDetails (SQL) - Error: " & ex.Message, -1)

                    ' The outer Catch below logs this again, so one SQL failure gives two log
                    ' entries before it is rethrown.
                    Throw ex
                    'Always
                Finally
                    'Dispose command 
                    cmdValnevikAE.Dispose()

                    'Close connection
                    conValnevikAE.Close()
                End Try

            End If

            'Set the result
            GetContactDetails = oContactNodeExt

            'Send error
        Catch ex As Exception

            'Write to log
            writeReport("GetContactDetails - Error: " & ex.Message, -1)

            Throw ex
        End Try

    End Function

End Class
