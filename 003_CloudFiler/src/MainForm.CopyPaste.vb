' Handles the context-menu and button actions of the main window: copying, pasting, printing and
' showing properties of files picked in the folder and document trees, plus switching the folder
' tree to the SCM or SP view, hover tooltips for buttons, reading a package's main part and
' refreshing. Copying clears the clipboard, stores the source path in sFileCurrentlyCopied and
' enables both paste items. Pasting copies into the folder in sDestinationFileCurrentlyCopied
' under a numbered name if needed and records each new path through WriteUndoList. It then resets
' the clipboard, disables the paste items, clears the stored path and calls RefreshApplication.
' The _bDisplay view flags, set by the view buttons, decide how a tree node's FullPath becomes a
' file path: only the cloud view prefixes sCloudPortalPath.
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.IO.Packaging
Imports System.Xml
Imports System.Web
Imports Microsoft.Office

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Right Clicks"
    ''' <summary>
    ''' The clipboard is overwritten with a single space first, so anything copied earlier is
    ''' dropped even when no branch below matches. In the SCM or SP view no branch matches, so
    ''' nothing is copied and sFileCurrentlyCopied keeps its previous value.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            Clipboard.SetText(" ")
            Dim oSelectedNode As TreeNode
            oSelectedNode = Me.FolderTreeView.SelectedNode
            If _bDisplayCloudView = True Then
                CopyFileToClipboard(CheckDirectory(sCloudPortalPath) & oSelectedNode.FullPath)
                sFileCurrentlyCopied = CheckDirectory(sCloudPortalPath) & oSelectedNode.FullPath
            ElseIf _bDisplayIpadView = True Then
                CopyFileToClipboard(oSelectedNode.FullPath)
                sFileCurrentlyCopied = oSelectedNode.FullPath
            ElseIf _bDisplayPBView = True Then
                CopyFileToClipboard(oSelectedNode.FullPath)
                sFileCurrentlyCopied = oSelectedNode.FullPath
            ElseIf _bDisplayIphoneView = True Then
                CopyFileToClipboard(oSelectedNode.FullPath)
                sFileCurrentlyCopied = oSelectedNode.FullPath
            End If
            ' The check is given the bare node path even in the cloud view; when it returns True
            ' both paste items are enabled, and the paste handlers below disable them again.
            If CheckIfClipboardIsEmpty(New FileInfo(oSelectedNode.FullPath)) Then
                Me.PasteDocumentToolStripMenuItem.Enabled = True
                Me.PasteToolStripMenuItem.Enabled = True
            End If

        Catch ex As Exception
            Console.WriteLine("CopyToolStripMenuItem_Click: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the single file named by sFileCurrentlyCopied into the folder in
    ''' sDestinationFileCurrentlyCopied; both must be set before this runs, and the destination
    ''' passes through CheckDirectory before a file name is appended.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Dim bDone As Boolean = False
        Dim i As Integer = 1

        Try
            Dim oFileInfo As New FileInfo(sFileCurrentlyCopied)

            ' Numbering starts only when the plain name is already taken; otherwise the file keeps
            ' its own name.
            If File.Exists(CheckDirectory(sDestinationFileCurrentlyCopied) & oFileInfo.Name) Then

                Do Until bDone = True
                    ' Probes "(1)", "(2)" and so on until a free name turns up, e.g. report.docx
                    ' with report(1).docx taken: the name without its extension gives "report" &
                    ' "(2)", plus ".docx", so the copy becomes report(2).docx.
                    If Not File.Exists(CheckDirectory(sDestinationFileCurrentlyCopied) & Path.GetFileNameWithoutExtension(oFileInfo.Name) & "(" & i & ")" & oFileInfo.Extension) Then
                        bDone = True
                    Else
                        i = i + 1
                    End If
                Loop

                ' Overwrite is False, so if the probed name appears between the check and the
                ' copy, CopyTo throws rather than replacing it. The new destination path, not the
                ' source, is what goes to WriteUndoList.
                oFileInfo.CopyTo(CheckDirectory(sDestinationFileCurrentlyCopied) & Path.GetFileNameWithoutExtension(oFileInfo.Name) & "(" & i & ")" & oFileInfo.Extension, False)
                WriteUndoList(CheckDirectory(sDestinationFileCurrentlyCopied) & Path.GetFileNameWithoutExtension(oFileInfo.Name) & "(" & i & ")" & oFileInfo.Extension)

            Else
                oFileInfo.CopyTo(CheckDirectory(sDestinationFileCurrentlyCopied) & oFileInfo.Name, False)
                WriteUndoList(CheckDirectory(sDestinationFileCurrentlyCopied) & oFileInfo.Name)
            End If

            ' This reset runs only after a successful copy: on any exception the empty catch skips
            ' it, leaving the paste items enabled and sFileCurrentlyCopied set, with no message
            ' shown.
            Clipboard.SetText(" ")
            Me.PasteDocumentToolStripMenuItem.Enabled = False
            Me.PasteToolStripMenuItem.Enabled = False
            sFileCurrentlyCopied = ""
            RefreshApplication()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The print verb and file name are set on a ProcessStartInfo that is never started here; both
    ''' values are handed to DisplayFileProperties instead. Path resolution follows the same view
    ''' rules as the copy handler.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Dim psi As New System.Diagnostics.ProcessStartInfo
        Try
            Dim oSelectedNode As TreeNode
            oSelectedNode = Me.FolderTreeView.SelectedNode
            psi.UseShellExecute = True
            psi.Verb = "print"
            psi.WindowStyle = ProcessWindowStyle.Normal
            ' If no branch matches, FileName stays empty and the shell finds no file; nothing is printed.
            If _bDisplayCloudView = True Then
                psi.FileName = CheckDirectory(sCloudPortalPath) & oSelectedNode.FullPath
            ElseIf _bDisplayIpadView = True Then
                psi.FileName = oSelectedNode.FullPath
            ElseIf _bDisplayPBView = True Then
                psi.FileName = oSelectedNode.FullPath
            ElseIf _bDisplayIphoneView = True Then
                psi.FileName = oSelectedNode.FullPath
            End If
            DisplayFileProperties(psi.FileName, psi.Verb)
        Catch ex As Exception
            Console.WriteLine("PrintToolStripMenuItem_Click: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same path rules as copy and print but calls the one-argument DisplayFileProperties;
    ''' in the SCM and SP views no call is made.
    ''' </summary>
    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        Try
            Dim oSelectedNode As TreeNode
            oSelectedNode = Me.FolderTreeView.SelectedNode
            If _bDisplayCloudView = True Then
                DisplayFileProperties(CheckDirectory(sCloudPortalPath) & oSelectedNode.FullPath)
            ElseIf _bDisplayIpadView = True Then
                DisplayFileProperties(oSelectedNode.FullPath)
            ElseIf _bDisplayPBView = True Then
                DisplayFileProperties(oSelectedNode.FullPath)
            ElseIf _bDisplayIphoneView = True Then
                DisplayFileProperties(oSelectedNode.FullPath)
            End If

        Catch ex As Exception
            Console.WriteLine("PropertiesToolStripMenuItem_Click: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies from the document tree instead; its node paths are used as file paths with no prefix,
    ''' and the view flags are not consulted.
    ''' </summary>
    Private Sub CopyDocumentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyDocumentToolStripMenuItem.Click
        Try
            Clipboard.SetText(" ")
            Dim oSelectedNode As TreeNode
            oSelectedNode = Me.DocumentDataTreeView.SelectedNode
            CopyFileToClipboard(oSelectedNode.FullPath)
            sFileCurrentlyCopied = oSelectedNode.FullPath
            If CheckIfClipboardIsEmpty(New FileInfo(oSelectedNode.FullPath)) Then
                Me.PasteToolStripMenuItem.Enabled = True
                Me.PasteDocumentToolStripMenuItem.Enabled = True
            End If
        Catch ex As Exception
            Console.WriteLine("CopyToolStripMenuItem1_Click: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Pastes every name in the clipboard's file-drop list, not sFileCurrentlyCopied, into
    ''' sDestinationFileCurrentlyCopied. If the clipboard holds no drop list, nothing is copied, but
    ''' the reset and refresh below still run.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteDocumentToolStripMenuItem.Click
        Dim bDone As Boolean = False
        Dim i As Integer = 1

        Try
            If Clipboard.ContainsFileDropList Then
                ' The names come back as the array the copy put there (Mono's GetFileDropList can't cast it).
                For Each sFileName As String In CType(Clipboard.GetData(DataFormats.FileDrop), String())
                    ' A file that fails to copy is reported and the rest are still pasted.
                    Try
                        Console.WriteLine(sFileName)
                        Dim oFileInfo As New FileInfo(sFileName)

                        If File.Exists(CheckDirectory(sDestinationFileCurrentlyCopied) & oFileInfo.Name) Then

                            ' bDone and i live outside the file loop, so they are reset for each
                            ' file. Without this, a second clashing file would start with bDone
                            ' True, skip probing and reuse the previous file's number, and CopyTo
                            ' would throw if that name already exists.
                            bDone = False
                            i = 1
                            Do Until bDone = True
                                ' Same numbering rule as the single-file paste: "(i)" goes between
                                ' the name and its extension.
                                If Not File.Exists(CheckDirectory(sDestinationFileCurrentlyCopied) & Path.GetFileNameWithoutExtension(oFileInfo.Name) & "(" & i & ")" & oFileInfo.Extension) Then
                                    bDone = True
                                Else
                                    i = i + 1
                                End If
                            Loop

                            oFileInfo.CopyTo(CheckDirectory(sDestinationFileCurrentlyCopied) & Path.GetFileNameWithoutExtension(oFileInfo.Name) & "(" & i & ")" & oFileInfo.Extension, False)
                            WriteUndoList(CheckDirectory(sDestinationFileCurrentlyCopied) & Path.GetFileNameWithoutExtension(oFileInfo.Name) & "(" & i & ")" & oFileInfo.Extension)

                        Else
                            oFileInfo.CopyTo(CheckDirectory(sDestinationFileCurrentlyCopied) & oFileInfo.Name, False)
                            WriteUndoList(CheckDirectory(sDestinationFileCurrentlyCopied) & oFileInfo.Name)
                        End If
                    Catch ex As Exception
                        MsgBox("Paste - Error: " & ex.Message)
                    End Try

                Next
            End If

            ' Failures are caught per file inside the loop, so unlike the single-file paste this
            ' reset and the refresh still run after some files fail.
            Clipboard.SetText(" ")
            Me.PasteDocumentToolStripMenuItem.Enabled = False
            Me.PasteToolStripMenuItem.Enabled = False
            sFileCurrentlyCopied = ""
            RefreshApplication()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "View Clicks"
    ''' <summary>
    ''' Switches the folder tree to the SCM view. If oSCMNodes is Nothing, the flags and the tree
    ''' stay as they are and only the layout is refreshed.
    ''' </summary>
    Private Sub ButtonSCM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSCM.Click
        Try
            Me.Cursor = Cursors.AppStarting
            Try
                TableLayoutPanel1.SuspendLayout()

                If oSCMNodes Is Nothing Then
                Else
                    ' Exactly one view flag is left True, and the copy, print and properties
                    ' handlers branch on these flags; none of them has an SCM branch, so they
                    ' resolve no path in this view.
                    _bDisplaySCMView = True
                    _bDisplayIpadView = False
                    _bDisplayIphoneView = False
                    _bDisplayPBView = False
                    _bDisplaySPView = False
                    _bDisplayCloudView = False
                    btnDisplayCloud.BackColor = Color.White

                    ' Clearing first detaches the node if it is already shown, because a TreeNode
                    ' cannot be added to a tree while it still belongs to one.
                    FolderTreeView.Nodes.Clear()
                    FolderTreeView.Nodes.Add(oSCMNodes)
                    oSCMNodes.Expand()
                    SetCurrentViewNumberOfRecords(oSCMNodes.FullPath, "SCM", True, oSCMNodes)

                    sCurrentViewDisplay = "SCM"
                End If

                ' If anything above throws, the empty catch skips ResumeLayout and the panel stays
                ' suspended; the cursor is still reset.
                TableLayoutPanel1.Refresh()
                TableLayoutPanel1.ResumeLayout()
            Catch ex As Exception

            End Try
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the control tree recursively and attaches the tooltip hover handler to buttons. Only
    ''' controls with more than one child are descended into, so a button that is the sole child of
    ''' a panel gets no handler. Calling this twice on the same tree attaches the handler twice.
    ''' </summary>
    Private Sub AddHandlerToButtonControl(ByVal inControl As Control)
        Try
            Dim oControl As Control
            For Each oSubControl In inControl.Controls
                oControl = TryCast(oSubControl, Control)
                If oControl.Controls.Count > 1 Then
                    Call AddHandlerToButtonControl(DirectCast(oSubControl, Control))
                ElseIf TypeOf oSubControl Is Button Then
                    AddHandler TryCast(oSubControl, Button).MouseHover, AddressOf ButtonControl_MouseHover
                End If
            Next
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the tooltip text from the button's Tag. For ButtonSP and ButtonSCM, a disabled button
    ''' gets "(Not Connected)" appended right after the tag with no space. The empty catch means a
    ''' failing tooltip call still ends with the cursor reset.
    ''' </summary>
    Private Sub ButtonControl_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.AppStarting
        Try
            Dim oButton As Button = TryCast(sender, Button)
            If oButton IsNot Nothing Then
                ToolTipButtons.UseFading = True
                ToolTipButtons.UseAnimation = True
                Select Case oButton.Name
                    Case "ButtonSP"
                        If oButton.Enabled = True Then
                            ToolTipButtons.SetToolTip(oButton, oButton.Tag)
                        ElseIf oButton.Enabled = False Then
                            ToolTipButtons.SetToolTip(oButton, oButton.Tag & "(Not Connected)")
                        End If
                    Case "ButtonSCM"
                        If oButton.Enabled = True Then
                            ToolTipButtons.SetToolTip(oButton, oButton.Tag)
                        ElseIf oButton.Enabled = False Then
                            ToolTipButtons.SetToolTip(oButton, oButton.Tag & "(Not Connected)")
                        End If
                    Case Else
                        ToolTipButtons.SetToolTip(oButton, oButton.Tag)
                End Select
            End If
        Catch ex As Exception

        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Follows the same pattern as ButtonSCM_Click for oSPNode; here ButtonSP itself turns white
    ''' rather than btnDisplayCloud. The label passed to SetCurrentViewNumberOfRecords differs from
    ''' the one stored in sCurrentViewDisplay.
    ''' </summary>
    Private Sub ButtonSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSP.Click
        Try
            Me.Cursor = Cursors.AppStarting
            Try
                TableLayoutPanel1.SuspendLayout()

                If oSPNode Is Nothing Then
                Else
                    _bDisplaySPView = True
                    _bDisplayIpadView = False
                    _bDisplayIphoneView = False
                    _bDisplayPBView = False
                    _bDisplayCloudView = False
                    _bDisplaySCMView = False

                    ButtonSP.BackColor = Color.White

                    FolderTreeView.Nodes.Clear()
                    FolderTreeView.Nodes.Add(oSPNode)
                    oSPNode.Expand()
                    SetCurrentViewNumberOfRecords(oSPNode.FullPath, "MS Sharepoint", True, oSPNode)

                    sCurrentViewDisplay = "Sharepoint"
                End If

                TableLayoutPanel1.Refresh()
                TableLayoutPanel1.ResumeLayout()
            Catch ex As Exception

            End Try
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region ""
    ''' <summary>
    ''' Opens an Office Open XML package read-only, follows each package-level officeDocument
    ''' relationship to its part, and writes that part's XML to the console.
    ''' </summary>
    Private Function GetDocumentContent(ByVal inFilePath As String) As String

        ' Open the document for read-only access.
        Using pkgDoc As Package = Package.Open(inFilePath, FileMode.Open, FileAccess.Read)

            ' Get the main document part (relationship with type 
            ' "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument").  
            ' This type is expected to be a .docx, .docm, .dotx, or .dotm file.  
            For Each relationship As PackageRelationship In pkgDoc.GetRelationshipsByType _
                ("http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument")

                ' By convention, there should be only one such relationship from  
                ' the package to the main part. However, if the relationship exists, 
                ' get the data in the main document part.
                ' Resolve the relationship to get the Uri of the main document part.  
                ' Use the package Uri to get the part from the container.
                Dim PackageUri As Uri = PackUriHelper.ResolvePartUri(New Uri("/", UriKind.Relative), relationship.TargetUri)

                ' GetPart throws if the relationship targets a part that is not in the package,
                ' and the exception leaves this function uncaught.
                Dim pkgDocPart As PackagePart = pkgDoc.GetPart(PackageUri)

                ' Load the document part and write its XML out.
                Dim nt As New NameTable

                Dim nsManager As New XmlNamespaceManager(nt)

                nsManager.AddNamespace("w", "http://purl.org/dc/elements/1.1/")

                Dim xmlDoc As New XmlDocument(nt)
                ' With no resolver set, DTDs or external entities referenced by the part are not
                ' fetched during Load.
                xmlDoc.XmlResolver = Nothing

                xmlDoc.Load(pkgDocPart.GetStream())

                Console.WriteLine(xmlDoc.OuterXml.ToString)

            Next

        End Using

    End Function
#End Region



#Region "Toolstrip stuff"

    ''' <summary>
    ''' Shows a status message, then rebuilds the view through RefreshApplication; on failure only
    ''' the cursor is reset, and no message is shown.
    ''' </summary>
    Private Sub RefreshF5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshF5ToolStripMenuItem.Click
        Try
            SetStatusLabel("Optimizing component... please wait!")
            RefreshApplication()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub UpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdatesToolStripMenuItem.Click
    End Sub
#End Region

End Class
