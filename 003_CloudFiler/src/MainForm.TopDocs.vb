' Handles the folder tree's mouse, key and label-edit events, a few menu commands, and the button
' that orders a company registration document from a web portal. Tree clicks store what the user
' pointed at in form fields such as _bMouseDown, oRowIndexSelected, _sSelectedFileToCopy and
' sDestinationFileCurrentlyCopied. The path root of those fields depends on which view flag is
' set. Ordering runs from ButtonTopDocs_Click through PrepareTopdocsLoginURL and
' PrepareTopdocsOrderDocumentURL; the second writes the XML job file through CreateXMLFile, and
' ReadXMLResult and ReadXMLDocumentResult read that same file back, so it must be written first.
' ProcessResponse sets bTopdocsDocOrderError from the portal's reply, which decides whether
' PostTopdocsOrderDocument runs, and the click's Finally clears the flag again.
Imports System.IO

Imports diCrSysAPINet.EulrReturnCodes
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports System.ServiceModel
Imports System.Security
Imports System.Xml

Imports ObdenoSCMClientData
Imports System.Xml.Linq

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Treeview Events"

    ''' <summary>
    ''' A left press on a node arms dragging only while _bFileNotExists is False. Any other press on
    ''' a node resets the status text and drops the drag state. A press on empty space clears the
    ''' selection and marks the pointer as outside the tree.
    ''' </summary>
    Private Sub FolderTreeView_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FolderTreeView.MouseDown
        Dim oPreviewNode As TreeNode
        Try

            oPreviewNode = FolderTreeView.GetNodeAt(e.Location)

            _bMouseOutsideTreeView = False

            If Not (oPreviewNode Is Nothing) Then
                If e.Button = Windows.Forms.MouseButtons.Left And _bFileNotExists = False Then
                    _bMouseDown = True
                Else
                    Call SetStatusLabel("Ready")
                    _bMouseDown = False
                    ' -1 means no row is selected; FolderTreeView_MouseUp only resets the preview
                    ' while this value is -1 or lower.
                    oRowIndexSelected = -1

                End If

            Else
                FolderTreeView.SelectedNode = Nothing
                _bMouseOutsideTreeView = True
            End If

        Catch ex As Exception
            Console.WriteLine("FolderTreeView_MouseDown: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Every release zeroes the drag geometry, so the next drag starts from empty sizes and an
    ''' empty rectangle. A left release with no row selected also resets the preview area.
    ''' </summary>
    Private Sub FolderTreeView_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FolderTreeView.MouseUp

        Dim oPreviewNode As TreeViewHitTestInfo
        Dim oSelectedNode As TreeNode
        Dim sParentNode As String

        Try

            ' New Size gives width and height 0.
            _sDragSize = New Size
            _sCurMousePointer = New Size

            _sPrevMousePointer = New Size
            _oDragedRect = Rectangle.Empty

            If e.Button = Windows.Forms.MouseButtons.Left And _
               oRowIndexSelected <= -1 Then

                oPreviewNode = DocumentDataTreeView.HitTest(e.X, e.Y)

                If Not (oPreviewNode Is Nothing) Then
                    ' The order matters: the old preview is cleared and the error flag reset
                    ' before a fresh, empty picture box is created.
                    ClearPreviewWindow("")
                    ResetErrorFlag()
                    CreateNewPictureBox("")

                End If
            End If

            ' The tooltip and the dragged-file name are cleared on each release that gets this
            ' far.
            ToolTipSelectedNode.Hide(Me)
            sSelectedFileCurrentlyDragged = ""

        Catch ex As Exception
            Console.WriteLine("FolderTreeView_MouseUp: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A right click enables the context menu items for the node under the pointer, shows the menu,
    ''' and records a folder as the copy destination. A left click records the node's file path as
    ''' the copy source.
    ''' </summary>
    Private Sub FolderTreeView_NodeMouseClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles FolderTreeView.NodeMouseClick
        Dim ii As Integer
        Dim oSelectedNode As TreeNode
        Try
            ' Cleared first, so a right click or a click with no matching view flag leaves no copy
            ' source behind.
            _sSelectedFileToCopy = ""
            oSelectedNode = FolderTreeView.GetNodeAt(e.Location)

            If e.Button = Windows.Forms.MouseButtons.Right Then

                If Not (oSelectedNode) Is Nothing Then
                    ' The root is recognised by matching text with the first top-level node. In
                    ' the SCM view every item is disabled. Otherwise only "New Folder" is enabled
                    ' on the root.
                    If oSelectedNode.Text = FolderTreeView.Nodes(0).Text Then
                        For ii = 0 To ContextMenu1.Items.Count - 1
                            If _bDisplaySCMView = True Then
                                ContextMenu1.Items.Item(ii).Enabled = False
                            Else
                                If ContextMenu1.Items.Item(ii).Text = "New Folder" Then
                                    ContextMenu1.Items.Item(ii).Enabled = True
                                Else
                                    ContextMenu1.Items.Item(ii).Enabled = False
                                End If
                            End If
                        Next
                    Else
                        For ii = 0 To ContextMenu1.Items.Count - 1

                            If _bDisplaySCMView = True Then
                                ContextMenu1.Items.Item(ii).Enabled = False
                            Else
                                Dim sArray() As String
                                ' A dot in the node text makes it count as a file. For example,
                                ' "report.pdf" splits into 2 parts (UBound 1), so "New Folder" is
                                ' disabled and every other item is enabled. "Invoices" gives
                                ' UBound 0, so all items are enabled.
                                sArray = oSelectedNode.Text.Split("."c)

                                If UBound(sArray) > 0 Then
                                    If ContextMenu1.Items.Item(ii).Text = "New Folder" Then
                                        ContextMenu1.Items.Item(ii).Enabled = False
                                    Else
                                        ContextMenu1.Items.Item(ii).Enabled = True

                                    End If

                                Else
                                    ContextMenu1.Items.Item(ii).Enabled = True

                                End If
                            End If

                        Next
                    End If
                    ' The menu is shown before the clicked node becomes the selected node.
                    ContextMenu1.Show(FolderTreeView, e.Location)
                End If

                FolderTreeView.SelectedNode = FolderTreeView.GetNodeAt(e.Location)

                ' The copy destination is the node's own path when that is a directory, otherwise
                ' its parent's path; the cloud view's node paths are under the portal path.
                Dim sViewPath As String = If(_bDisplayCloudView, CheckDirectory(sCloudPortalPath), "")
                If IO.Directory.Exists(sViewPath & FolderTreeView.SelectedNode.FullPath) Then
                    sDestinationFileCurrentlyCopied = sViewPath & FolderTreeView.SelectedNode.FullPath

                ElseIf IO.Directory.Exists(sViewPath & FolderTreeView.SelectedNode.Parent.FullPath) Then
                    sDestinationFileCurrentlyCopied = sViewPath & FolderTreeView.SelectedNode.Parent.FullPath
                End If

            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then

                If FolderTreeView.GetNodeAt(e.Location) Is Nothing Then
                    FolderTreeView.SelectedNode = Nothing
                End If
                ' Only the cloud view prefixes the portal folder. The other three views use the
                ' node's FullPath as it stands.
                If _bDisplayCloudView = True Then
                    _sSelectedFileToCopy = CheckDirectory(sCloudPortalPath) + oSelectedNode.FullPath
                ElseIf _bDisplayIpadView = True Then
                    _sSelectedFileToCopy = oSelectedNode.FullPath
                ElseIf _bDisplayPBView = True Then
                    _sSelectedFileToCopy = oSelectedNode.FullPath
                ElseIf _bDisplayIphoneView = True Then
                    _sSelectedFileToCopy = oSelectedNode.FullPath
                End If
            End If

        Catch ex As Exception
            Console.WriteLine("FolderTreeView_NodeMouseClick: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Undo works only for the "Directory Structure" integration type. ReWriteUndoList supplies the
    ''' path of the file to remove. An empty path sets bUndoFileIsEmpty and returns without
    ''' refreshing. Otherwise the file is deleted and the application refreshed, but only if the
    ''' file exists.
    ''' </summary>
    Private Sub UToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UToolStripMenuItem.Click
        Dim sUndoFilePath As String = ""
        Try

            If sIntegrationType = "Directory Structure" Then
                sUndoFilePath = ReWriteUndoList()

                If sUndoFilePath = "" Then
                    bUndoFileIsEmpty = True
                    Exit Sub
                End If

                If File.Exists(sUndoFilePath) = True Then
                    File.Delete(sUndoFilePath)
                    Call RefreshApplication()

                End If
            End If

        Catch ex As Exception
            Console.WriteLine("UToolStripMenuItem_Click: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' The client name and API password are encrypted with Blowfish in CBC mode and hex-encoded.
    ''' The results travel as the x and z query values on both the login URL and the order URL. The
    ''' user then confirms the order, its result is shown, and the browser prompt follows only when
    ''' no error came back.
    ''' </summary>
    Private Sub ButtonTopDocs_Click(sender As System.Object, e As System.EventArgs) Handles ButtonTopDocs.Click
        Dim iret As Integer
        Dim sBFmacau As Byte()
        Dim sBFIV As Byte()

        Dim sBFCloudFilerClient As Byte()
        Dim sBFAPIPassword As Byte()
        Dim Utf8 As System.Text.Encoding

        Dim sTopDocHTTPClientEncoded As String = ""
        Dim sTopDocPasswordEncoded As String = ""
        Dim sTopDocLoginURL As String = ""
        Dim sTopDocOrderUrl As String = ""

        Dim bf As CryptoSysAPI.Blowfish

        Dim sEncryptedData As Byte()
        ' Despite its name this variable holds the ASCII encoding, so each character of these
        ' literals becomes one byte.
        Utf8 = System.Text.Encoding.ASCII

        'Secure Key
        sBFmacau = Utf8.GetBytes("BLOWFISH_KEY_PLACEHOLDER")

        'Secure IV
        sBFIV = Utf8.GetBytes("IV_PLCHD")
        sBFCloudFilerClient = Utf8.GetBytes("demouser")
        sBFAPIPassword = Utf8.GetBytes("API_PASSWORD_PLACEHOLDER")

        Try


            Me.Cursor = Cursors.AppStarting


            ' Each click flips bInitialisedTopDocs; nothing else in this method reads it.
            If bInitialisedTopDocs = False Then

                bInitialisedTopDocs = True
            ElseIf bInitialisedTopDocs = True Then

                bInitialisedTopDocs = False
            End If

            bf = CryptoSysAPI.Blowfish.Instance
            ' The instance set up here serves as the error check through ErrCode. The encryption
            ' itself is done by the static Encrypt calls, which use the same key, mode and IV.
            iret = bf.InitEncrypt(sBFmacau, CryptoSysAPI.Mode.CBC, sBFIV)
            If bf.ErrCode = 0 Then
                ' Blowfish works on 8-byte blocks, so the plaintext goes through PadByte with
                ' iTopdocsPadScheme first. ToHex then writes two hex characters per byte; for
                ' example, a 16-byte ciphertext gives 32 characters.
                sEncryptedData = CryptoSysAPI.Blowfish.Encrypt(PadByte(sBFCloudFilerClient, iTopdocsPadScheme), sBFmacau, CryptoSysAPI.Mode.CBC, sBFIV)
                sTopDocHTTPClientEncoded = CryptoSysAPI.Cnv.ToHex(sEncryptedData)
                sEncryptedData = CryptoSysAPI.Blowfish.Encrypt(PadByte(sBFAPIPassword, iTopdocsPadScheme), sBFmacau, CryptoSysAPI.Mode.CBC, sBFIV)
                sTopDocPasswordEncoded = CryptoSysAPI.Cnv.ToHex(sEncryptedData)


                ' The login URL is the query from PrepareTopdocsLoginURL with x and z appended
                ' after it.
                sTopDocLoginURL = PrepareTopdocsLoginURL() & "&x=" & sTopDocHTTPClientEncoded & "&z=" & sTopDocPasswordEncoded
                Console.WriteLine("TopDocs URL prepared")

                ' Cancel skips the order entirely, but the Finally block still resets the cursor
                ' and flags.
                If MsgBox("Click OK button to order your Company Registration document" & vbCrLf & _
                      "Continue?", MsgBoxStyle.OkCancel, "Order Topdoc Document") = MsgBoxResult.Ok Then

                    ' PrepareTopdocsOrderDocumentURL writes the job file first; the order goes with
                    ' the same x and z, the job file as its body, and the portal's answer is shown.
                    ' The browser prompt follows only when the answer is no error.
                    sTopDocOrderUrl = PrepareTopdocsOrderDocumentURL() & "&x=" & sTopDocHTTPClientEncoded & "&z=" & sTopDocPasswordEncoded
                    ' UploadString sends a POST and returns the reply body as a string. If the
                    ' request fails, control jumps to the Catch, so no result box is shown and the
                    ' browser prompt is skipped.
                    MsgBox(ProcessResponse(New Text.StringBuilder(New Net.WebClient().UploadString(sTopDocOrderUrl, ReadXMLResult.ToString))).ToString, MsgBoxStyle.OkOnly, "Order Topdoc Document")
                    If bTopdocsDocOrderError = False Then Call PostTopdocsOrderDocument(sTopDocLoginURL, ReadXMLDocumentResult)
                End If

            Else
                ' A failed InitEncrypt logs the error code and the return value, and nothing is
                ' sent.
                Console.WriteLine(bf.ErrCode & " : " & iret)
            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        Finally
            ' The shared HTTP fields are cleared and bTopdocsDocOrderError is reset here. This way
            ' the next click starts with no recorded error, even after an exception.
            oHTTPResponse = Nothing
            oHTTPRequest = Nothing
            oHTTPErrorRequest = Nothing
            oHTTPErrorResponse = Nothing
            oStreamReaderResponse = Nothing
            bTimeOut = False
            Me.Cursor = Cursors.Default
            bTopdocsDocOrderError = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty answer document: an Answers root with TplId 169 and one element per name in
    ''' aTopDocsCompanyRegistrationElements. The document is saved as TopdocsJobFileOrder.xml in a
    ''' Topdocs folder under sLaunchLogFilepath, and the method returns that path.
    ''' </summary>
    Private Function CreateXMLFile() As String
        Dim oXMLDoc As XmlDocument
        Dim oXMLDocDeclaration As XmlDeclaration
        Dim oXMLAnswerRoot As XmlElement
        Dim oXMLElement As XmlElement
        Dim oXMLMultiElement As XmlElement
        Dim sTopdocsFormElements As String
        Dim iOfficeHolderCounter As Integer
        Dim iShareHolderCounter As Integer
        Dim iHeldInTrustCounter As Integer
        Dim iApplicantCounter As Integer

        Try

            oXMLDoc = New XmlDocument
            oXMLDocDeclaration = oXMLDoc.CreateXmlDeclaration("1.0", "utf-8", "yes")
            oXMLAnswerRoot = oXMLDoc.CreateElement("Answers")
            oXMLAnswerRoot.SetAttribute("TplId", "169")

            For Each sTopdocsFormElements In aTopDocsCompanyRegistrationElements

                ' With Select Case True the first matching case wins, so a name containing
                ' "Officeholder_" never reaches a later case.
                Select Case True
                    Case sTopdocsFormElements.Contains("Officeholder_")

                        'Plus 1 to add blank multiname element in xmlfile (for merge form)

                        oXMLMultiElement = oXMLDoc.CreateElement(sTopdocsFormElements)

                        ' The loop includes its upper bound, so it adds iNumberOfMultiRecords + 1
                        ' empty value children. For example, 2 records give 3 children.
                        For iOfficeHolderCounter = 0 To iNumberOfMultiRecords
                            oXMLElement = oXMLDoc.CreateElement("value")
                            oXMLMultiElement.AppendChild(oXMLElement)
                        Next
                        oXMLAnswerRoot.AppendChild(oXMLMultiElement)

                    Case sTopdocsFormElements.Contains("All_Shareholder")
                        'Plus 1 to add blank multiname element in xmlfile (for merge form)

                        oXMLMultiElement = oXMLDoc.CreateElement(sTopdocsFormElements)

                        For iShareHolderCounter = 0 To iNumberOfMultiRecords
                            oXMLElement = oXMLDoc.CreateElement("value")
                            oXMLMultiElement.AppendChild(oXMLElement)
                        Next
                        oXMLAnswerRoot.AppendChild(oXMLMultiElement)

                    Case sTopdocsFormElements = "Held_in_Trust_For_All"
                        'Plus 1 to add blank multiname element in xmlfile (for merge form)

                        oXMLMultiElement = oXMLDoc.CreateElement(sTopdocsFormElements)

                        For iHeldInTrustCounter = 0 To iNumberOfMultiRecords
                            oXMLElement = oXMLDoc.CreateElement("value")
                            oXMLMultiElement.AppendChild(oXMLElement)
                        Next
                        oXMLAnswerRoot.AppendChild(oXMLMultiElement)

                    Case sTopdocsFormElements = "Applicant"
                        'Plus 1 to add blank multiname element in xmlfile (for merge form)

                        oXMLMultiElement = oXMLDoc.CreateElement(sTopdocsFormElements)

                        For iApplicantCounter = 0 To iNumberOfMultiRecords
                            oXMLElement = oXMLDoc.CreateElement("value")
                            oXMLMultiElement.AppendChild(oXMLElement)
                        Next
                        oXMLAnswerRoot.AppendChild(oXMLMultiElement)

                    ' Every other name gets one empty element. A name that is not a valid XML name
                    ' makes CreateElement throw, and the Catch then skips saving.
                    Case Else
                        oXMLElement = oXMLDoc.CreateElement(sTopdocsFormElements)
                        oXMLAnswerRoot.AppendChild(oXMLElement)
                End Select

            Next

            ' The root is appended first, and the declaration is then inserted before it so the
            ' declaration comes first in the file.
            oXMLDoc.AppendChild(oXMLAnswerRoot)
            oXMLDoc.InsertBefore(oXMLDocDeclaration, oXMLAnswerRoot)

            If Not (Directory.Exists(CheckBackSlash(sLaunchLogFilepath) & "Topdocs\")) Then
                ' CreateDirectory also creates any missing parent folders.
                Directory.CreateDirectory(CheckBackSlash(sLaunchLogFilepath) & "Topdocs")
            End If

            ' Save replaces any job file left by an earlier order.
            oXMLDoc.Save(CheckBackSlash(sLaunchLogFilepath) & "Topdocs\" & "TopdocsJobFileOrder.xml")

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        ' This runs outside the Try, so the path is returned even when building or saving failed.
        Return CheckBackSlash(sLaunchLogFilepath) & "Topdocs\" & "TopdocsJobFileOrder.xml"
    End Function

    ''' <summary>
    ''' Asks the user before opening inURL in the default browser through DisplayFileProperties with
    ''' the "open" verb. The method returns True whatever the answer and whether or not an exception
    ''' occurred.
    ''' </summary>
    Private Function PostTopdocsOrderDocument(ByVal inURL As String, _
                                              ByVal inXMLtoPost As XmlDocument) As Boolean
        Dim oWC As Net.WebClient
        Dim oResponseString As New Text.StringBuilder
        Dim sResponseString As New Text.StringBuilder
        Dim sAppServiceLocal As New Text.StringBuilder
        Dim sPostOrder As String
        Dim sFirstPartXML As String
        Dim oResponseData As System.IO.Stream
        Dim MyResponseStream As System.IO.StreamReader

        sPostOrder = "?key=TOPDOCS_API_KEY_PLACEHOLDER&TplID=169&FullService=No&JobClientRef=Company Registration" & _
                                "&SLP=Topdocs&Provider=JALVONIX&x=ENCRYPTED_CLIENT_PLACEHOLDER" & _
                                "&z=ENCRYPTED_PASSWORD_PLACEHOLDER&JobFile="

        oWC = New System.Net.WebClient


        Try
            ' inXMLtoPost is Nothing when ReadXMLDocumentResult found no job file. Reading
            ' InnerXml then throws, and the Catch skips the browser prompt.
            sPostOrder &= System.Web.HttpUtility.UrlEncode(inXMLtoPost.InnerXml)


            If MsgBox("This will open your default browser, continue?", MsgBoxStyle.OkCancel, "Open Browser") = MsgBoxResult.Ok Then
                DisplayFileProperties(inURL, "open")
            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds the login address from sTopdocsURL and sTopDocPages(0). It walks sTopDocURLParam in
    ''' order and appends a fixed value for each known name. JobFile and ClientId are skipped, and
    ''' unknown names add nothing.
    ''' </summary>
    Private Function PrepareTopdocsLoginURL() As String

        Dim sTopdocsFileNameAndPath As String = ""
        Dim iIndex As Integer
        Dim sTopdocsEndPointURL As String = ""
        Dim sStringDelimeter As String = "?"

        Try

            sTopdocsEndPointURL = (CheckBackSlash(sTopdocsURL) & sTopDocPages(0))
            For iIndex = 0 To UBound(sTopDocURLParam)

                ' The separator depends on the position in sTopDocURLParam, not on what was
                ' appended before. For example, {"key","TplID","SLP"} gives
                ' page?key=…&TplID=169&SLP=Topdocs.
                If iIndex = 0 Then
                    sStringDelimeter = "?"
                Else
                    sStringDelimeter = "&"
                End If

                Select Case sTopDocURLParam(iIndex)

                    Case "key"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "TOPDOCS_API_KEY_PLACEHOLDER"

                    Case "TplID"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "169"

                    Case "SLP"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "Topdocs"

                    Case "Provider"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "JALVONIX"

                    Case "JobFile"
                        Continue For


                    Case "ClientId"
                        Continue For

                    Case Else
                End Select

            Next

            ' Only a single trailing "&" is removed.
            If sTopdocsEndPointURL.Substring((sTopdocsEndPointURL.Length - 1), 1) = "&" Then
                sTopdocsEndPointURL = sTopdocsEndPointURL.Substring(0, sTopdocsEndPointURL.Length - 1)
            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Return sTopdocsEndPointURL

    End Function

    ''' <summary>
    ''' Writes the job file through CreateXMLFile, then builds the order address under the API path
    ''' with sTopDocPages(6). This URL also carries JobClientRef, FullService, an empty JobFile
    ''' value and ClientId. The job file itself goes as the POST body sent by the click handler.
    ''' </summary>
    Private Function PrepareTopdocsOrderDocumentURL() As String

        Dim sTopdocsFileNameAndPath As String = ""
        Dim iIndex As Integer
        Dim sTopdocsEndPointURL As String = ""
        Dim sStringDelimeter As String = "?"
        Dim sTopdocsPage As String


        Try
            ' This must run before ReadXMLResult is called, because the click handler posts the
            ' file written here.
            CreateXMLFile()
            sTopdocsEndPointURL = CheckBackSlash(CheckBackSlash(sTopdocsURL) & "API") & sTopDocPages(6)
            For iIndex = 0 To UBound(sTopDocURLParam)

                If iIndex = 0 Then
                    sStringDelimeter = "?"
                Else
                    sStringDelimeter = "&"
                End If

                Select Case sTopDocURLParam(iIndex)

                    Case "key"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "TOPDOCS_API_KEY_PLACEHOLDER"
                    Case "TplID"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "169"
                    Case "SLP"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "Topdocs"
                    Case "Provider"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "JALVONIX"
                    Case "JobClientRef"
                        ' sSelectedTopdocsClient is appended straight after the fixed text, with
                        ' no separator.
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "Company Registration" & sSelectedTopdocsClient
                    Case "FullService"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "No"
                    Case "JobFile"
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "="
                    Case "ClientId"
                        ' ClientId appends its separator after the value. At a later position it
                        ' ends with "&", which the trim below removes when ClientId comes last. At
                        ' position 0 it ends with "?".
                        sTopdocsEndPointURL &= sStringDelimeter & sTopDocURLParam(iIndex) & "=" & "9999" & sStringDelimeter
                    Case Else
                End Select

            Next

            If sTopdocsEndPointURL.Substring((sTopdocsEndPointURL.Length - 1), 1) = "&" Then
                sTopdocsEndPointURL = sTopdocsEndPointURL.Substring(0, sTopdocsEndPointURL.Length - 1)
            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Return sTopdocsEndPointURL
    End Function

    ''' <summary>
    ''' Returns the job file's text. A missing or unreadable file gives an empty builder, and that
    ''' empty text is what gets posted.
    ''' </summary>
    Private Function ReadXMLResult() As Text.StringBuilder
        Dim sbReturnString As New Text.StringBuilder
        Dim sLoadedResult As String = ""

        Try

            If File.Exists(CheckBackSlash(sLaunchLogFilepath) & "Topdocs\" & "TopdocsJobFileOrder.xml") Then
                sLoadedResult = File.ReadAllText(CheckBackSlash(sLaunchLogFilepath) & "Topdocs\" & "TopdocsJobFileOrder.xml")
                sbReturnString.Append(sLoadedResult)
            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Return sbReturnString
    End Function

    ''' <summary>
    ''' Loads the job file as an XmlDocument. The result is Nothing when the file is missing or
    ''' fails to parse.
    ''' </summary>
    Private Function ReadXMLDocumentResult() As XmlDocument
        Dim oXMLDoc As XmlDocument = Nothing

        Try
            If File.Exists(CheckBackSlash(sLaunchLogFilepath) & "Topdocs\" & "TopdocsJobFileOrder.xml") Then
                oXMLDoc = New XmlDocument
                ' With no resolver, no external DTD or entity is fetched while the file loads.
                oXMLDoc.XmlResolver = Nothing
                oXMLDoc.Load((CheckBackSlash(sLaunchLogFilepath) & "Topdocs\" & "TopdocsJobFileOrder.xml"))
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Return oXMLDoc

    End Function

    ''' <summary>
    ''' Parses the portal reply and expects its root to have a child named "response". Each child
    ''' element of that node becomes one "Name: text" line. For example,
    ''' &lt;response&gt;&lt;Status&gt;Error&lt;/Status&gt;&lt;Message&gt;Bad&lt;/Message&gt;&lt;/response&gt;
    ''' gives "Status: Error" and "Message: Bad" and sets bTopdocsDocOrderError.
    ''' </summary>
    Private Function ProcessResponse(ByVal inResponseMessage As Text.StringBuilder) As Text.StringBuilder
        Dim oXMLDoc As XmlDocument
        Dim oTopdocsXMLElement As XmlElement
        Dim oTopdocsXMLResponseRoot As XmlElement
        Dim oTopdocsXMLResponseNode As XmlElement
        Dim oTopdocsXMLResponsSequence As New Text.StringBuilder

        Try

            oXMLDoc = New XmlDocument
            oXMLDoc.XmlResolver = Nothing
            ' Text that is not XML throws here, so an empty result is returned and the error flag
            ' is unchanged.
            oXMLDoc.LoadXml(inResponseMessage.ToString)
            oTopdocsXMLResponseRoot = oXMLDoc.DocumentElement
            If oTopdocsXMLResponseRoot.HasChildNodes Then

                ' If no "response" child exists, this yields Nothing. The next line then throws
                ' into the Catch and returns an empty result.
                oTopdocsXMLResponseNode = oTopdocsXMLResponseRoot("response")

                If oTopdocsXMLResponseNode.HasChildNodes Then
                    ' A non-element child such as text or a comment fails the cast and ends the
                    ' loop through the Catch. The lines gathered so far are kept.
                    For Each oTopdocsXMLElement In oTopdocsXMLResponseNode.ChildNodes


                        ' The comparison is case-sensitive, so only the exact text "Error" marks
                        ' the order as failed.
                        If oTopdocsXMLElement.Name = "Status" And oTopdocsXMLElement.InnerText = "Error" Then
                            bTopdocsDocOrderError = True
                        End If

                        oTopdocsXMLResponsSequence.Append(oTopdocsXMLElement.Name & ": " & oTopdocsXMLElement.InnerText)
                        oTopdocsXMLResponsSequence.AppendLine()
                    Next

                End If
            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Return oTopdocsXMLResponsSequence
    End Function

    ''' <summary>
    ''' A double-click starts renaming the node, unless its text equals the text of the tree's
    ''' parent control. bInvalidCharDetected is reset at the start of each edit.
    ''' </summary>
    Private Sub FolderTreeView_NodeMouseDoubleClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles FolderTreeView.NodeMouseDoubleClick
        Dim oPreviewNode As TreeNode
        Try
            oPreviewNode = e.Node
            If Not (oPreviewNode.Text = FolderTreeView.Parent.Text) Then

                ' LabelEdit must be on before BeginEdit, because BeginEdit throws while label
                ' editing is off.
                FolderTreeView.LabelEdit = True
                oPreviewNode.BeginEdit()
                bInvalidCharDetected = False

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub FolderTreeView_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles FolderTreeView.PreviewKeyDown
        Dim oSelectedNode As TreeNode
        Dim excludedKeys() As Integer = {220, 191, 186, 222, 56, 188, 190}

        Try
            ' A key that types an invalid character throws deliberately, so the Catch block shows
            ' the message and reopens the edit: \ and / always, the others of excludedKeys only
            ' with Shift (* < > : "), as 8 , . ; ' are legal in a folder name.
            If excludedKeys.Contains(CInt(e.KeyValue.ToString)) AndAlso (e.Shift OrElse e.KeyValue = 220 OrElse e.KeyValue = 191) Then
                Throw New Exception("Folder name can not contain invalid characters /\:""*?<>|")
            End If

        Catch ex As Exception
            ' After the message, label editing is switched back on and the selected node goes back
            ' into edit mode.
            MsgBox(ex.Message)
            If FolderTreeView.LabelEdit = False Then

                FolderTreeView.LabelEdit = True

            End If

            oSelectedNode = FolderTreeView.SelectedNode

            If oSelectedNode IsNot Nothing Then oSelectedNode.BeginEdit()
            ' This stays True until a new edit started by a double-click or by New Folder resets
            ' it.
            bInvalidCharDetected = True


        End Try
    End Sub

#End Region

#Region "INTERFACE"

    ''' <summary>
    ''' The application refreshes only when the filter dialog closes with OK.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click

        Try

            If FilterForm.ShowDialog() = DialogResult.OK Then
                RefreshApplication()

            End If
        Catch ex As Exception
            Console.WriteLine()
        End Try
    End Sub

#End Region

#Region "Menu Events"

    Private Sub AboutCloudFilerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutCloudFilerToolStripMenuItem.Click
        AboutFolderMate.ShowDialog(Me)
    End Sub

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Marks the selected file read-only and then opens it with the shell's "open" verb. In the
    ''' cloud view the path is under the portal folder, and assigning Attributes replaces every
    ''' attribute with ReadOnly alone. The other views set only the read-only flag on the node's
    ''' FullPath.
    ''' </summary>
    Private Sub OpenReadOnlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenReadOnlyToolStripMenuItem.Click
        Dim ofileinfo As FileInfo
        Dim startinfo As New ProcessStartInfo()

        Try

            ' With no selected node, the FullPath reads throw and the Catch logs the message.
            Dim oCurrentNode As TreeNode = FolderTreeView.SelectedNode

            startinfo.UseShellExecute = True
            startinfo.Verb = "open"
            startinfo.WindowStyle = ProcessWindowStyle.Normal

            If _bDisplayCloudView = True Then
                ofileinfo = New FileInfo(CheckDirectory(sCloudPortalPath) & oCurrentNode.FullPath)
                ofileinfo.Attributes = FileAttributes.ReadOnly
                startinfo.FileName = ofileinfo.FullName

            ElseIf _bDisplayIpadView = True Then
                ofileinfo = New FileInfo(oCurrentNode.FullPath)
                ofileinfo.IsReadOnly = True
                startinfo.FileName = oCurrentNode.FullPath

            ElseIf _bDisplayPBView = True Then
                ofileinfo = New FileInfo(oCurrentNode.FullPath)
                ofileinfo.IsReadOnly = True
                startinfo.FileName = oCurrentNode.FullPath

            ElseIf _bDisplayIphoneView = True Then
                ofileinfo = New FileInfo(oCurrentNode.FullPath)
                ofileinfo.IsReadOnly = True
                startinfo.FileName = oCurrentNode.FullPath
            End If

            ' The shell starts the file's program and hands back no process to wait for, so the
            ' attributes set above stay in place.
            DisplayFileProperties(startinfo.FileName, startinfo.Verb)

        Catch ex As Exception
            Console.WriteLine("OpenToolStripMenuItem_Click: " & ex.Message)
        Finally
            ofileinfo = Nothing

        End Try
    End Sub

    Private Sub ImportDocumentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportDocumentToolStripMenuItem.Click

        Try

            ' The notice is shown only for one integration type; for any other type the command
            ' does nothing.
            If sIntegrationType = "VALNEVIK_DM" Then

                MsgBox("This feature currently unavailable")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds a child called "New Folder" under the selected node and starts renaming it at once.
    ''' With no selected node the NullReferenceException is swallowed and nothing is added.
    ''' </summary>
    Private Sub NewFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewFolderToolStripMenuItem.Click
        Dim oSelectedNode As TreeNode
        Dim oNewNode As TreeNode

        Try

            oSelectedNode = FolderTreeView.SelectedNode

            ' The node is expanded first so the new child is visible for editing.
            If oSelectedNode.IsExpanded() = False Then
                oSelectedNode.Expand()
            End If

            ' BeginEdit below needs label editing switched on, or it throws.
            FolderTreeView.LabelEdit = True

            oNewNode = oSelectedNode.Nodes.Add("New Folder")
            oNewNode.BeginEdit()
            bInvalidCharDetected = False
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
