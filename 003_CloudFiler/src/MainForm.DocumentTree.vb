' Previews the file behind a clicked document-tree node and handles the client list's GO actions.
' A left click turns the node into a file path. In directory mode that path is the node's full
' path. In the other integration type it is the file store plus a path looked up from the ID held
' in the node's Tag. The file's extension then picks a loader that fills a read-only rich text box
' or picture box. A right click resolves the path the same way, shows the file context menu and
' records a destination folder for copying. Mouse-up clears the drag-tracking state. The handlers
' share the selected-path fields and the _bDocumentLoaded, _bNoDocumentLoaded and _bFileNotExists
' flags.
Imports System.IO
Imports Redemption

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Attributes"
#End Region

#Region " Attributes"

#End Region

#Region " Attributes: Tooltip"
#End Region


#Region " Events for 'DocumentTreeView'"
    ''' <summary>
    ''' Runs at the end of every mouse press on the tree, clicks and drags alike, so the drag size,
    ''' pointer positions and dragged rectangle are zeroed before the next drag starts.
    ''' </summary>
    Private Sub DocumentDataTreeView_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DocumentDataTreeView.MouseUp
        ' Holds the hit test used to decide whether the release landed over the tree.
        Dim oHti As TreeViewHitTestInfo
        Try
            _sDragSize = New Size
            _sCurMousePointer = New Size
            _sPrevMousePointer = New Size
            _oDragedRect = Rectangle.Empty

            'hide tooltip, note: don't destroy class because we only free up space on form close event
            oTooltip.Hide(SplitContainer1)

            ' The test passes only while oRowIndexSelected is -1 or lower (0 - 1). The node-click
            ' handler sets it to 1, so once a node has been clicked, a left release no longer
            ' blanks the preview here.
            If e.Button = System.Windows.Forms.MouseButtons.Left And oRowIndexSelected <= CType(0, Integer) - 1 Then
                oHti = DocumentDataTreeView.HitTest(e.X, e.Y)

                ' HitTest returns an info object even over empty space, so this reset runs on any
                ' qualifying left release. It leaves an empty picture box as the preview.
                If oHti IsNot Nothing Then
                    ClearPreviewWindow("")
                    ResetErrorFlag()
                    CreateNewPictureBox("")
                End If
            End If
            ' Hides the node tooltip and forgets the file being dragged, so a later drop cannot
            ' act on a stale name.
            ToolTipSelectedNode.Hide(Me)
            sSelectedFileCurrentlyDragged = ""

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Turns a clicked node into _sSelectedFilenameToCopy and _sSelectedFileToCopy. For a left
    ''' click it then fills the preview pane by file type. For a right click it shows the file menu
    ''' and sets the copy destination. The empty outer Catch means any error that escapes is dropped
    ''' silently.
    ''' </summary>
    Private Sub DocumentDataTreeView_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles DocumentDataTreeView.NodeMouseClick
        Dim bIsTheSelectedNodeADirectory As Boolean

        Try
            ' Both path fields are blanked first. If sIntegrationType matches neither known type,
            ' they stay empty, File.Exists("") is False, and the click falls through to the "not a
            ' file" branch.
            _sSelectedFilenameToCopy = ""
            _sSelectedFileToCopy = ""

            Me.Cursor = Cursors.WaitCursor

            ResetErrorFlag()

            'LEFT MOUSE BUTTON
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' Clicks that start while the pointer is flagged as outside the tree are ignored
                ' for preview.
                If (Not e.Node Is Nothing And Not _bMouseOutsideTreeView) Then
                    '---------------------------------------------
                    'displaying files when mouse button left 
                    '---------------------------------------------
                    Dim CurSelectedNode As TreeNode
                    Try
                        CurSelectedNode = e.Node
                        ' Setting this to 1 stops the mouse-up handler from clearing the preview
                        ' that is about to be built.
                        oRowIndexSelected = 1

                        Call writeReport("Selecting the records, current node ... " & CurSelectedNode.FullPath, 0)

                        'populate selected row. Note: below section should be called only once in a process
                        Try
                            'get selected id
                            If sIntegrationType = "Directory Structure" Then
                                Dim FileInfo As System.IO.FileInfo = New System.IO.FileInfo(CurSelectedNode.FullPath)
                                CurSelectedNode.Name = FileInfo.Name
                                CurSelectedNode.ToolTipText = CType(CurSelectedNode.Tag, String)
                                _sSelectedFilenameToCopy = CurSelectedNode.Name
                                _sSelectedFileToCopy = CurSelectedNode.FullPath

                            ElseIf sIntegrationType = "VALNEVIK_DM" Then

                                ' Only the first carriage-return-separated part of the Tag is
                                ' used, with its "ID: " prefix removed. For example, a Tag of "ID:
                                ' 57" & Cr & "Title..." gives "57". That ID is passed to
                                ' GetDocumentPath.
                                Dim BuiltTopNode() As String = CurSelectedNode.Tag.split(Microsoft.VisualBasic.ControlChars.Cr)
                                _iDocIdSelected = Replace(BuiltTopNode(0).ToString, "ID: ", "")


                                Dim FileInfo As System.IO.FileInfo = New System.IO.FileInfo(CurSelectedNode.FullPath)
                                CurSelectedNode.Name = FileInfo.Name
                                CurSelectedNode.ToolTipText = CType(CurSelectedNode.Tag, String)
                                _sSelectedFilenameToCopy = CurSelectedNode.Name
                                ' The file is read from the file store folder returned by
                                ' CheckDirectory, not from the tree path. The node's FullPath only
                                ' supplies the displayed name.
                                _sSelectedFileToCopy = CheckDirectory(_DM_FILESTORE) & GetDocumentPath(_iDocIdSelected)
                            End If
                            Call writeReport("File to copy  ... " & _sSelectedFileToCopy, 0)

                        Catch ex As Exception
                            ' This fallback is used when the Tag is missing or malformed, or when
                            ' the path lookup throws. The node text is then treated as a file name
                            ' directly inside the file store.
                            _sSelectedFilenameToCopy = CurSelectedNode.Text
                            _sSelectedFileToCopy = CheckDirectory(_DM_FILESTORE) & _sSelectedFilenameToCopy
                            Call writeReport("Displaying the selected file  ... " & _sSelectedFileToCopy, 0)
                        End Try

                        Call writeReport("Displaying the selected records, current node ... " & CurSelectedNode.FullPath, 0)

                        Call SetStatusLabel(_sSelectedFilenameToCopy)

                        ' File.Exists is False for folders and missing files alike, so both go to
                        ' the Else branch further down.
                        If System.IO.File.Exists(_sSelectedFileToCopy) = True Then
                            Dim FileInfo As System.IO.FileInfo = New System.IO.FileInfo(_sSelectedFileToCopy)

                            'display file
                            Select Case LCase(FileInfo.Extension)
                                Case ".pdf"
                                    Try
                                        ClearPreviewWindow("")

                                        ' Any earlier viewer control is disposed before a new one
                                        ' is made, so only one is held at a time.
                                        If oPdfView IsNot Nothing Then
                                            oPdfView.Dispose()
                                            oPdfView = Nothing
                                        End If

                                        oPdfView = New pdfviewercontrol.pdfViewerControl
                                        If oPdfView IsNot Nothing Then
                                            ' openPdf is set to -1 once the control exists. The
                                            ' test below therefore takes its Else branch, which
                                            ' sets _bNoDocumentLoaded to True and hands the file
                                            ' to DisplayFile.
                                            openPdf = 0 - 1
                                        End If
                                        If openPdf <> CType(0, Integer) - 1 Then
                                            _bNoDocumentLoaded = False

                                        Else
                                            _bNoDocumentLoaded = True
                                            Call DisplayFile()
                                        End If

                                    Catch ex As Exception
                                        Call writeReport("DocumentDataTreeView_NodeMouseClick_PDF - Error: " & ex.Message, -1)
                                        _bNoDocumentLoaded = False
                                    End Try

                                Case ".doc", ".docx", ".dot", ".dotm"
                                    '---------------------------------------------
                                    'word document file 97 - 2003 and 2007+ 
                                    Dim oRange As Microsoft.Office.Interop.Word.Range = Nothing
                                    Try
                                        ' The Word instance is kept in oWordApp across clicks and
                                        ' reused. Only the opened document is released per click.
                                        If oWordApp Is Nothing Then oWordApp = CType(Microsoft.VisualBasic.CreateObject("Word.Application"), Microsoft.Office.Interop.Word.Application)
                                        If oWordApp Is Nothing Then oWordApp = New Microsoft.Office.Interop.Word.Application

                                        ' The document is opened read-only and hidden before the
                                        ' preview is cleared. If opening fails, the previous
                                        ' preview stays on screen.
                                        Me.oWordDoc = Me.oWordApp.Documents.Open(FileName:=_sSelectedFileToCopy, [ReadOnly]:=True, Visible:=False)

                                        ClearPreviewWindow("")
                                        ClearPreviewRichTextBox()
                                        CreateNewRichTextBox()

                                        oWordDoc.GoTo(What:=Microsoft.Office.Interop.Word.WdGoToItem.wdGoToPage, Which:=Microsoft.Office.Interop.Word.WdGoToDirection.wdGoToFirst, Count:=1, Name:=Type.Missing)
                                        ' Content spans the whole main text, whatever page GoTo
                                        ' moved to, so the full document is copied through the
                                        ' clipboard into the rich text box.
                                        oRange = oWordDoc.Content
                                        oRange.Copy()
                                        PreviewRichTextBox.Paste()
                                        ' Closing right after pasting leaves Word with no document
                                        ' open. Only the range and document COM references are
                                        ' freed afterwards.
                                        oWordDoc.Close()

                                        _bDocumentLoaded = True

                                    Catch ex As Exception
                                        Call writeReport("DocumentDataTreeView_NodeMouseClick_WORD - Error: " & ex.Message, -1)
                                        _bNoDocumentLoaded = False

                                    Finally
                                        ' Only COM objects are released: ReleaseComObject throws for any other
                                        ' (a stand-in, or Nothing), which would wipe the preview just pasted.
                                        If System.Runtime.InteropServices.Marshal.IsComObject(oRange) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oRange)
                                        ' oWordDoc is a form field, so it is cleared as well as
                                        ' released. This keeps a later click from touching a
                                        ' closed document.
                                        If System.Runtime.InteropServices.Marshal.IsComObject(oWordDoc) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oWordDoc)
                                        oWordDoc = Nothing
                                        ' The clipboard is overwritten with a single space on
                                        ' success or failure, so the copied document content does
                                        ' not stay on the clipboard.
                                        Clipboard.SetText(" ")
                                        PreviewRichTextBox.ReadOnly = True

                                    End Try

                                Case ".xls", ".xlsx"
                                    'excel document file 97 - 2003 and 2007+ 
                                    Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
                                    Dim oRange As Microsoft.Office.Interop.Excel.Range = Nothing
                                    Try

                                        ' As with Word, the Excel instance lives in a field and is
                                        ' reused across clicks.
                                        If oExcelApp Is Nothing Then oExcelApp = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
                                        If oExcelApp Is Nothing Then oExcelApp = New Microsoft.Office.Interop.Excel.Application

                                        ' Setting CutCopyMode to 0 cancels any pending Excel copy
                                        ' before and after the workbook is used.
                                        oExcelApp.CutCopyMode = 0
                                        Me.oExcelWorkBook = oExcelApp.Workbooks.Open(Filename:=_sSelectedFileToCopy, [ReadOnly]:=True, IgnoreReadOnlyRecommended:=False, Notify:=False)
                                        oExcelWorkBook.Application.CutCopyMode = 0
                                        ' Worksheets is 1-based, so only the first sheet is shown.
                                        oSheet = oExcelWorkBook.Worksheets(1)

                                        ClearPreviewWindow("")
                                        ClearPreviewRichTextBox()
                                        CreateNewRichTextBox()


                                        ' UsedRange covers the block from the first to the last
                                        ' used cell. Empty leading rows or columns inside that
                                        ' block are included in the paste.
                                        oRange = CType(oSheet.UsedRange, Microsoft.Office.Interop.Excel.Range)
                                        oRange.Copy()
                                        PreviewRichTextBox.Paste()
                                        Clipboard.SetText(" ")

                                        'close xls
                                        oSheet = Nothing
                                        oExcelApp.Workbooks.Application.CutCopyMode = 0
                                        ' Close(False) discards any changes, which keeps the
                                        ' read-only preview from writing back or prompting.
                                        oExcelWorkBook.Close(False)

                                        _bDocumentLoaded = True

                                    Catch ex As Exception
                                        Call writeReport("DocumentDataTreeView_NodeMouseClick_EXCEL - Error: " & ex.Message, -1)
                                        _bNoDocumentLoaded = False

                                    Finally
                                        If System.Runtime.InteropServices.Marshal.IsComObject(oRange) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oRange)
                                        ' Only the workbook and range references are released
                                        ' here. oSheet is just set to Nothing on the success path.
                                        If System.Runtime.InteropServices.Marshal.IsComObject(oExcelWorkBook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oExcelWorkBook)
                                        oExcelWorkBook = Nothing
                                        Clipboard.SetText(" ")
                                        PreviewRichTextBox.ReadOnly = True
                                    End Try

                                Case ".msg", ".eml"
                                    '---------------------------------------------
                                    'outlook message file 97 - 2003 and 2007+ 
                                    Dim oSession As RDOSession = Nothing
                                    Dim oRecipient As RDORecipient = Nothing
                                    Dim sRecipients As String = ""
                                    Dim i As Integer = 0
                                    Dim oAttachments As RDOAttachment = Nothing
                                    Dim j As Integer = 0
                                    Try
                                        ' A Redemption session is created late-bound by ProgID and
                                        ' loads the message straight from the file. Outlook does
                                        ' not need to be running.
                                        oSession = CType(Microsoft.VisualBasic.CreateObject("pbRedemption.pbRDOSession"), Redemption.RDOSession)
                                        oMailItem = oSession.GetMessageFromMsgFile(_sSelectedFileToCopy)

                                        ClearPreviewWindow("")
                                        ClearPreviewRichTextBox()
                                        CreateNewRichTextBox()

                                        PreviewRichTextBox.AppendText(oMailItem.ConversationTopic)
                                        ' The header is built line by line: subject topic, then
                                        ' sender name with address, then recipients, attachments
                                        ' and sent date. Three blank lines come before the body.
                                        PreviewRichTextBox.AppendText(Microsoft.VisualBasic.vbNewLine & oMailItem.SenderName & " (" & oMailItem.SenderEmailAddress & ")")

                                        For Each oRecipient In oMailItem.Recipients
                                            sRecipients &= oRecipient.Name
                                            ' The comma goes after every recipient but the last.
                                            ' With three recipients, i is 0 and 1 for the first
                                            ' two (commas added) and 2 for the last (none), giving
                                            ' "A, B, C".
                                            If i < oMailItem.Recipients.Count - 1 Then sRecipients &= ", "
                                            i += 1
                                        Next

                                        PreviewRichTextBox.AppendText(Microsoft.VisualBasic.vbNewLine & "To: " & vbTab & sRecipients)

                                        If oMailItem.Attachments.Count > 0 Then
                                            For Each oAttachments In oMailItem.Attachments
                                                ' Only the first attachment carries the
                                                ' "Attachments:" label. Later ones get spaces and a
                                                ' tab so they line up in the same column.
                                                If j = 0 Then
                                                    PreviewRichTextBox.AppendText(Microsoft.VisualBasic.vbNewLine & "Attachments: " & vbTab & oAttachments.FileName)
                                                Else
                                                    PreviewRichTextBox.AppendText(Microsoft.VisualBasic.vbNewLine & "             " & vbTab & oAttachments.FileName)
                                                End If

                                                j += 1
                                            Next
                                        End If

                                        ' Only the date part of SentOn is shown; the time is
                                        ' dropped.
                                        PreviewRichTextBox.AppendText(Microsoft.VisualBasic.vbNewLine & "Sent: " & vbTab & oMailItem.SentOn.ToLongDateString)
                                        PreviewRichTextBox.AppendText(Microsoft.VisualBasic.vbNewLine)
                                        PreviewRichTextBox.AppendText(Microsoft.VisualBasic.vbNewLine)
                                        PreviewRichTextBox.AppendText(Microsoft.VisualBasic.vbNewLine)
                                        PreviewRichTextBox.AppendText(oMailItem.Body)

                                        _bDocumentLoaded = True

                                    Catch ex As Exception
                                        Call writeReport("DocumentDataTreeView_NodeMouseClick_MESSAGE - Error: " & ex.Message, -1)
                                        _bNoDocumentLoaded = False

                                    Finally
                                        ' Both the session and the message are released. oMailItem
                                        ' is a form field, so it is also set to Nothing.
                                        If System.Runtime.InteropServices.Marshal.IsComObject(oSession) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oSession)
                                        If System.Runtime.InteropServices.Marshal.IsComObject(oMailItem) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oMailItem)
                                        oMailItem = Nothing
                                        oSession = Nothing
                                        Clipboard.SetText(" ")
                                        PreviewRichTextBox.ReadOnly = True

                                    End Try

                                Case ".txt", ".rtf", ".csv"
                                    Dim oFile As System.IO.FileStream = Nothing
                                    Dim oUTF As System.Text.UTF8Encoding = New System.Text.UTF8Encoding(True)
                                    ' VB array bounds are inclusive, so this buffer holds 1025
                                    ' bytes per read.
                                    Dim oBuffer() As Byte = New Byte(1024) {}
                                    Try
                                        ClearPreviewWindow("")
                                        ClearPreviewRichTextBox()
                                        CreateNewRichTextBox()

                                        ' This comparison is case-sensitive, unlike the Select
                                        ' Case above. Only a lower-case ".rtf" is loaded as
                                        ' formatted RTF. Any other casing, plus .txt and .csv, is
                                        ' streamed as UTF-8 text.
                                        If FileInfo.Extension = ".rtf" Then
                                            PreviewRichTextBox.LoadFile(_sSelectedFileToCopy)
                                        Else
                                            oFile = CType(FileInfo.Open(System.IO.FileMode.Open, System.IO.FileAccess.Read), System.IO.FileStream)
                                            Dim iBytesRead As Integer = oFile.Read(oBuffer, 0, oBuffer.Length)
                                            ' Read returns 0 at end of file. Each chunk is decoded
                                            ' and appended separately until then.
                                            While (iBytesRead > 0)
                                                PreviewRichTextBox.AppendText(oUTF.GetString(oBuffer, 0, iBytesRead))
                                                iBytesRead = oFile.Read(oBuffer, 0, oBuffer.Length)
                                            End While
                                            oFile.Close()
                                        End If

                                        _bDocumentLoaded = True

                                    Catch ex As Exception
                                        Call writeReport("DocumentDataTreeView_NodeMouseClick_TEXT - Error: " & ex.Message, -1)
                                        _bNoDocumentLoaded = False

                                    Finally
                                        PreviewRichTextBox.ReadOnly = True

                                    End Try

                                Case ".jpg", ".tiff", ".jpeg", ".gif", ".bmp", ".png"
                                    Try
                                        ClearPreviewWindow("")
                                        ClearPreviewRichTextBox()
                                        CreateNewPictureBox("")

                                        ' Image.FromFile keeps the image file open for as long as
                                        ' the Image object is held by the picture box.
                                        PreviewPictureBox.Image = System.Drawing.Image.FromFile(_sSelectedFileToCopy)
                                        _bDocumentLoaded = True

                                    Catch ex As Exception
                                        Call writeReport("DocumentDataTreeView_NodeMouseClick_IMAGE - Error: " & ex.Message, -1)
                                        _bNoDocumentLoaded = False

                                    End Try

                                Case Else
                                    Dim oFile As System.IO.FileStream = Nothing
                                    Dim oUTF As System.Text.UTF8Encoding = New System.Text.UTF8Encoding(True)
                                    Dim oBuffer() As Byte = New Byte(1024) {}
                                    Try
                                        ClearPreviewWindow("")
                                        ClearPreviewRichTextBox()
                                        CreateNewRichTextBox()

                                        ' Each test compares the whole attribute value with a
                                        ' single flag. A file is skipped only when that flag is
                                        ' its sole attribute. For example, Archive alone is
                                        ' skipped, but Archive plus ReadOnly is read.
                                        If (FileInfo.Attributes = FileAttributes.System) Or (FileInfo.Attributes = FileAttributes.Temporary) Or (FileInfo.Attributes = FileAttributes.Hidden) Or (FileInfo.Attributes = FileAttributes.Compressed) Or (FileInfo.Attributes = FileAttributes.Archive) Then
                                            ' Leaving here ends the handler early, with the fresh
                                            ' rich text box left empty.
                                            _bNoDocumentLoaded = False
                                            Exit Sub
                                        End If

                                        ' Any other extension is read as UTF-8 text in 1025-byte
                                        ' chunks, the same way as .txt files.
                                        oFile = CType(FileInfo.Open(System.IO.FileMode.Open, System.IO.FileAccess.Read), System.IO.FileStream)
                                        Dim iBytesRead As Integer = oFile.Read(oBuffer, 0, oBuffer.Length)
                                        While (iBytesRead > 0)
                                            PreviewRichTextBox.AppendText(oUTF.GetString(oBuffer, 0, iBytesRead))
                                            iBytesRead = oFile.Read(oBuffer, 0, oBuffer.Length)
                                        End While
                                        oFile.Close()

                                        _bDocumentLoaded = True

                                    Catch ex As Exception
                                        Call writeReport("DocumentDataTreeView_NodeMouseClick_OTHER - Error: " & ex.Message, -1)
                                        _bNoDocumentLoaded = False

                                    Finally
                                        PreviewRichTextBox.ReadOnly = True

                                    End Try

                            End Select

                        Else
                            ' A missing path or a folder gets an empty picture box, and both
                            ' document flags are cleared.
                            ClearPreviewWindow("")
                            CreateNewPictureBox("")

                            _bFileNotExists = True

                            If _bNoDocumentLoaded = True Then _bNoDocumentLoaded = False
                            If _bDocumentLoaded = True Then _bDocumentLoaded = False


                            ' A folder is not treated as a missing file. _bFileNotExists is
                            ' cleared again and the error flag reset.
                            If System.IO.Directory.Exists(_sSelectedFileToCopy) Then
                                _bFileNotExists = False
                                ResetErrorFlag()
                            End If

                        End If

                    Catch ex As Exception
                        ' Any other error while previewing still leaves an empty picture box and a
                        ' cleared error flag.
                        ClearPreviewWindow("")
                        CreateNewPictureBox("")
                        ResetErrorFlag()
                    End Try

                End If

            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                '-----------------------------------------------------------------------------------
                'GRAB SELECTED FILENAME 
                '-----------------------------------------------------------------------------------
                If Not e.Node Is Nothing Then
                    ' A right click resolves the path with the same rules as a left click, but
                    ' loads no preview.
                    Dim CurSelectedNode As TreeNode = e.Node

                    Try
                        'get selected id
                        If sIntegrationType = "Directory Structure" Then
                            Dim FileInfo As System.IO.FileInfo = New System.IO.FileInfo(CurSelectedNode.FullPath)
                            CurSelectedNode.Name = FileInfo.Name
                            CurSelectedNode.ToolTipText = CType(CurSelectedNode.Tag, String)
                            _sSelectedFilenameToCopy = CurSelectedNode.Name
                            _sSelectedFileToCopy = CurSelectedNode.FullPath

                        ElseIf sIntegrationType = "VALNEVIK_DM" Then

                            Dim BuiltTopNode() As String = CurSelectedNode.Tag.split(Microsoft.VisualBasic.ControlChars.Cr)
                            _iDocIdSelected = Replace(BuiltTopNode(0).ToString, "ID: ", "")

                            Dim FileInfo As System.IO.FileInfo = New System.IO.FileInfo(CurSelectedNode.FullPath)
                            CurSelectedNode.Name = FileInfo.Name
                            CurSelectedNode.ToolTipText = CType(CurSelectedNode.Tag, String)
                            _sSelectedFilenameToCopy = CurSelectedNode.Name
                            _sSelectedFileToCopy = CheckDirectory(_DM_FILESTORE) & GetDocumentPath(_iDocIdSelected)
                        End If

                    Catch ex As Exception
                        _sSelectedFilenameToCopy = CurSelectedNode.Text
                        _sSelectedFileToCopy = CheckDirectory(_DM_FILESTORE) & _sSelectedFilenameToCopy

                    End Try


                    'avoids showing contextmenu when you 
                    '   1. right click on the top node 
                    '   2. dont select any files from the directory structure

                    If e.Node.Text = DocumentDataTreeView.Nodes(0).Text Then
                        DocumentDataTreeView.SelectedNode = Nothing
                    Else
                        Try
                            If File.Exists(_sSelectedFileToCopy) Then
                                bIsTheSelectedNodeADirectory = False
                            Else
                                ' Anything that is not an existing file, including folders and
                                ' paths that failed to resolve, gets no context menu.
                                bIsTheSelectedNodeADirectory = True
                            End If

                        Catch ex As Exception
                            bIsTheSelectedNodeADirectory = True
                        End Try

                        If Not bIsTheSelectedNodeADirectory Then
                            ' The menu is shown at the click point, in the tree's own coordinates.
                            ContextMenu2.Show(DocumentDataTreeView, e.Location)
                        End If
                    End If
                End If

                'right click menu will now show file options if currently selected node is a file
                DocumentDataTreeView.SelectedNode = DocumentDataTreeView.GetNodeAt(e.Location)
                ' The node under the pointer becomes the selection here, even after the root's
                ' selection was cleared above. The copy destination is that node's path when it is
                ' a folder, otherwise its parent's path when that is a folder.
                If System.IO.Directory.Exists(DocumentDataTreeView.SelectedNode.FullPath) Then
                    sDestinationFileCurrentlyCopied = DocumentDataTreeView.SelectedNode.FullPath

                ElseIf System.IO.Directory.Exists(DocumentDataTreeView.SelectedNode.Parent.FullPath) Then
                    sDestinationFileCurrentlyCopied = DocumentDataTreeView.SelectedNode.Parent.FullPath

                End If

            End If

            ' The cursor goes back to normal only when nothing threw out to the outer Catch.
            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Copies the node's Tag into its tooltip on hover, so the tooltip shows the same text the
    ''' click handlers parse. A Tag that is not a string throws a cast error, which is written to
    ''' the console.
    ''' </summary>
    Private Sub DocumentDataTreeView_NodeMouseHover(sender As Object, e As TreeNodeMouseHoverEventArgs) Handles DocumentDataTreeView.NodeMouseHover
        'NOTE: Currently mouse must be over node for the tooltip to show

        Try
            Dim CurSelectedNode As TreeNode = e.Node

            CurSelectedNode.ToolTipText = CType(CurSelectedNode.Tag, String)

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Sub
#End Region

#Region " Events for 'Client Tree'"
    ''' <summary>
    ''' Loads the selected client's documents, trimmed of surrounding spaces. This happens only
    ''' while bInitialisedTopDocs is False; with no selection or once it is True, the button does
    ''' nothing.
    ''' </summary>
    Private Sub ButtonGO_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGO.Click

        If ComboBoxClientList.SelectedItem Is Nothing Then
            Exit Sub
        Else
            If bInitialisedTopDocs = False Then
                Call DisplaySelectedClientDocument(Trim(ComboBoxClientList.SelectedItem))

            ElseIf bInitialisedTopDocs = True Then

            End If

        End If

    End Sub

    ''' <summary>
    ''' Other keys are left to the combo box. The Enter key press is not marked handled, so it still
    ''' passes on after ButtonGO_Click runs.
    ''' </summary>
    Private Sub ComboBoxClientList_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxClientList.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ' Enter in the client list behaves like the GO button, with the same check for an
            ' empty selection. It is taken at KeyPress: with auto-complete, Mono hands Enter's
            ' KeyDown to the list's own text box, not to the list.
            ButtonGO_Click(sender, e)
        End If
    End Sub

#End Region


End Class
