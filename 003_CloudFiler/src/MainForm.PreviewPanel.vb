' Fills the client combo box and a contact tooltip from SQL Server or an ODBC data source, works
' out where the document file store lives, and manages the preview area in the right-hand panel of
' SplitContainer1. SetContactDetails picks one of three query paths from the contact ID, sParam
' and sIntegrationType. Its Finally block then tries to preselect an entry, either from
' sSelectedClientOnTheList or from the last segment of sParam. LoadConfigurationVariables reads
' Configuration keys through GetFileStoreValue and, when the stored path is not reachable, retries
' it as a UNC path built from a server name. The preview is rebuilt by clearing Panel2 and adding
' a fresh PictureBox, RichTextBox or PDF viewer, and three shared flags (_bFileNotExists,
' _bNoDocumentLoaded, _bDocumentLoaded) decide what Paint draws and whether a resize or splitter
' move reloads the file.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.ServiceModel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Display Flag"
#End Region
#Region "Global Variable"

#End Region

    ''' <summary>
    ''' Rebuilds ComboBoxClientList on every call by clearing its items first. Each inner branch
    ''' logs its own error and rethrows, and the outer Catch logs the same failure again, so one
    ''' failure produces two report entries before it reaches the caller.
    ''' </summary>
    Private Function SetContactDetails(Optional inContactID As String = "") As String
        Dim oConnDB As New SqlConnection(_ValnevikAEConnectionString)
        Dim oSqlComm As New SqlCommand
        Dim i As Integer
        ' The ODBC connection object is built on every call, but it is opened only in the two ODBC
        ' branches below.
        Dim sDsnConn As String = "DSN=" & sDsn & "; Uid=" & sDsnLogin & "; Pwd=" & sDsnPassword
        Dim myConn As New OdbcConnection(sDsnConn)
        Dim myComm As New OdbcCommand
        Dim myData As OdbcDataReader
        Dim strLastDSLine As String = ""
        Dim strLine As String = ""


        Dim oDBReader As SqlDataReader

        Dim oAutoCompleteList As New AutoCompleteStringCollection
        Dim sSplit() As String = Nothing

        Try
            ComboBoxClientList.Items.Clear()
            ComboBoxClientList.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            ' The default of a single column makes Split return one element, so arrayCount is 0
            ' and each combo line holds just the code.
            If sDataFields = "" Then
                sDataFields = "ClientCode"
            End If
            ' Not binds looser than =, so this reads as "contact ID given and sParam given". This
            ' SQL path only sets sTooltipText and adds no combo items. An empty sParam with the
            ' matching integration type takes the filtered ODBC path, and every other combination
            ' takes the unfiltered one.
            If Not inContactID = "" And Not sParam = "" Then
                Try
                    oConnDB.Open()
                    oSqlComm.Connection = oConnDB
                    oSqlComm.CommandType = CommandType.Text
                    ' ShortName drops the comma when Pref and Fname are both null. For example,
                    ' LName "Smith", Pref "Mr", Fname "John" gives "Smith,Mr John", while LName
                    ' "Smith" with both nulls gives "Smith" because NULLIF turns '' into NULL and
                    ' ',' + NULL collapses to ''. GroupCode comes from a child ClientSupplier row
                    ' whose ParentClientID points at this client.
                    oSqlComm.CommandText = "SELECT	" & _
                                            "ClientSupplier.ClientId AS Id, Contact.LName + ISNULL(',' + NULLIF(ISNULL(Pref+' ','') + ISNULL(Fname,''),''),'') + ' (' + dbo.ClientSupplier.ClientCode + ')' as DisplayName, " & _
                                            "LName + ISNULL(',' + NULLIF(ISNULL(Pref+' ','') + ISNULL(Fname,''),''),'') as ShortName, " & _
                                            "dbo.ClientSupplier.ClientCode, " & _
                                            "CASE WHEN ISNULL(LNameFName,'')<>'' THEN LNameFName " & _
                                            "     WHEN ISNULL(LName,'')<>'' THEN LName END AS CompanyName, " & _
                                            "GroupId.ClientCode as GroupCode " & _
                                            "FROM ClientSupplier INNER JOIN Contact ON ClientSupplier.ContactId = Contact.ContactId " & _
                                            "LEFT OUTER JOIN (SELECT ParentClientID, ClientCode FROM dbo.ClientSupplier) GroupId ON dbo.ClientSupplier.ClientID = GroupId.ParentClientID " & _
                                            "WHERE ClientSupplier.ContactID=@contactid " & _
                                            "ORDER BY Contact.LName,Contact.FName"

                    oSqlComm.Parameters.Clear()
                    ' The contact ID goes in as a parameter rather than being spliced into the SQL
                    ' text.
                    oSqlComm.Parameters.AddWithValue("@contactid", inContactID)

                    oDBReader = oSqlComm.ExecuteReader()
                    ' Only the first row is read, even if several child rows produce several
                    ' GroupCode rows. A NULL column becomes "" through ToString on DBNull.
                    If oDBReader.Read Then
                        sTooltipText = vbTab & "Client Code" & vbTab & ": " & oDBReader("ClientCode").ToString & vbNewLine & _
                                        vbTab & "Company Name" & vbTab & ": " & oDBReader("CompanyName").ToString & vbNewLine & _
                                        vbTab & "Fullname" & vbTab & ": " & oDBReader("ShortName").ToString & vbNewLine & _
                                        vbTab & "GroupCode" & vbTab & ": " & oDBReader("GroupCode").ToString & vbNewLine
                    End If

                    oDBReader.Close()
                Catch ex As Exception
                    Call writeReport("SetContactDetails (SQL) - Error: " & ex.Message, -1)
                    Throw ex
                Finally
                    oSqlComm.Dispose()
                    oConnDB.Close()
                End Try
            ElseIf sIntegrationType = "VALNEVIK_DM" And sParam = "" Then
                ' This is the highest field index rather than the count. "ClientCode,Name" gives
                ' 1, so the loop below reads columns 0 and 1, which exist because the SELECT uses
                ' the same field list.
                Dim arrayCount As Integer = UBound(Split(sDataFields, ","))
                Try

                    myConn.Open()

                    myComm.Connection = myConn
                    myComm.CommandType = CommandType.Text

                    ' The first listed field must not be null, and ORDER BY 1 sorts by that same
                    ' first field.
                    myComm.CommandText = "SELECT	" & sDataFields & " FROM " & _
                                      sTableView & " WHERE " & Split(sDataFields, ",")(0) & " IS NOT NULL ORDER BY 1 ASC"

                    myComm.Parameters.Clear()

                    myData = myComm.ExecuteReader()

                    Do While myData.Read
                        ' Joins the trimmed column values of one row with "; ". "C001" and " Smith
                        ' " become "C001; Smith". Because the test is on strLine being empty, an
                        ' empty first value means the next value starts the line with no
                        ' separator.
                        For i = 0 To arrayCount
                            If strLine = "" Then
                                strLine = Trim(myData.Item(i).ToString)
                            Else
                                strLine = strLine & "; " & Trim(myData.Item(i).ToString)
                            End If
                        Next

                        ComboBoxClientList.Items.Add(strLine)
                        oAutoCompleteList.Add(strLine)

                        ' Reset so the next row starts a new combo entry instead of appending to
                        ' this one.
                        strLine = ""
                    Loop

                    myData.Close()

                    ' The custom autocomplete source is assigned after the loop, so it carries
                    ' every row read.
                    ComboBoxClientList.AutoCompleteSource = AutoCompleteSource.CustomSource
                    ComboBoxClientList.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    ComboBoxClientList.AutoCompleteCustomSource = oAutoCompleteList
                Catch ex As Exception
                    Call writeReport("SetContactDetails (ODBC) - Error: " & ex.Message, -1)
                    Throw ex
                Finally
                    myComm.Dispose()
                    myConn.Close()

                End Try
            Else
                Try
                    ' Same as the filtered ODBC branch, except there is no IS NOT NULL filter, so
                    ' rows with a null first field can appear as empty or partial entries.
                    Dim arrayCount As Integer = UBound(Split(sDataFields, ","))

                    myConn.Open()

                    myComm.Connection = myConn
                    myComm.CommandType = CommandType.Text

                    myComm.CommandText = "SELECT " & sDataFields & " FROM " & _
                                      sTableView & " ORDER BY 1 ASC"

                    myComm.Parameters.Clear()

                    myData = myComm.ExecuteReader()

                    Do While myData.Read
                        For i = 0 To arrayCount
                            If strLine = "" Then
                                strLine = Trim(myData.Item(i).ToString)
                            Else
                                strLine = strLine & "; " & Trim(myData.Item(i).ToString)
                            End If
                        Next

                        ComboBoxClientList.Items.Add(strLine)
                        oAutoCompleteList.Add(strLine)

                        strLine = ""
                    Loop

                    myData.Close()

                    ComboBoxClientList.AutoCompleteSource = AutoCompleteSource.CustomSource
                    ComboBoxClientList.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    ComboBoxClientList.AutoCompleteCustomSource = oAutoCompleteList
                Catch ex As Exception
                    Call writeReport("SetContactDetails (ODBC) - Error: " & ex.Message, -1)
                    Throw ex
                Finally
                    myComm.Dispose()
                    myComm = Nothing
                    myConn.Close()

                End Try
            End If

        Catch ex As Exception
            Call writeReport("SetContactDetails - Error: " & ex.Message, -1)
            Throw ex
        Finally
            ' Runs after success or failure, so a preselection is attempted even when loading
            ' threw. Setting SelectedItem only takes effect when an equal item is in the list.
            If Not sSelectedClientOnTheList = "" Then
                ComboBoxClientList.SelectedItem = sSelectedClientOnTheList
            ElseIf sSelectedClientOnTheList = "" And Not sParam = "" And Not _UseClientList = "0" Then
                ' A separator counts only after position 0, so a leading slash alone leaves sSplit
                ' Nothing and no selection is made. Backslash is checked before forward slash.
                If sParam.IndexOfAny("\") > 0 Then
                    sSplit = sParam.Split("\")
                ElseIf sParam.IndexOfAny("/") > 0 Then
                    sSplit = sParam.Split("/")
                End If
                If Not sSplit Is Nothing Then
                    ' FindString matches the first item that starts with the last path segment.
                    ' "Clients\C001" selects "C001; Smith", while a segment with no match gives -1
                    ' and clears the selection.
                    ComboBoxClientList.SelectedIndex = ComboBoxClientList.FindString(sSplit(UBound(sSplit)))
                    If Not ComboBoxClientList.SelectedItem Is Nothing Then
                        ' Documents for the selected client are shown only when a contact ID was
                        ' passed in.
                        If Not inContactID = "" Then
                            DisplaySelectedClientDocument(ComboBoxClientList.SelectedItem)
                        End If
                    End If
                End If
            End If
        End Try
        Return strLastDSLine
    End Function

    ''' <summary>
    ''' Fills the _DM_FILESTORE settings from the Configuration table. It then lets
    ''' sFileServerLocation override the store path, or replaces an unreachable path with a UNC
    ''' form. The port goes through CInt, so a non-numeric value throws here and is logged and
    ''' rethrown.
    ''' </summary>
    Private Sub LoadConfigurationVariables()
        Dim sUpdatedFS As String = ""
        Try
            _DM_FILESTORE_MODE = GetFileStoreValue("DMFileStoreType")
            _DM_FILESTORE = GetFileStoreValue("DMFileStore")
            _DM_FILESTORE_SERVER = GetFileStoreValue("DMFileStoreServer")
            _DM_FILESTORE_PORT = CInt(GetFileStoreValue("DMFileStoreServerPort"))
            ' A missing key returns Nothing, which VB compares equal to "", so a missing key and
            ' an empty value both stop the load.
            If _DM_FILESTORE = "" Then
                Call writeReport("LoadConfigurationVariables - Error: DM_FILESTORE configuration is empty, please consult VALNEVIK AE Consultant to rectify this problem - Exiting Import process", -1)
                Throw New Exception("DM_FILESTORE configuration is empty, please consult VALNEVIK AE Consultant to rectify this problem")
            End If
            ' A non-empty sFileServerLocation takes precedence over the database value.
            If sFileServerLocation <> "" Then
                Call writeReport("LoadConfigurationVariables - Reading from CloudFiler configuration entry ...", 0)
                If CheckVALNEVIKFileStorePath(sFileServerLocation) Then
                    _DM_FILESTORE = sFileServerLocation
                Else
                    If sFileServerName <> "" Then
                        ' Swaps the drive root for the server name. "D:\Docs\Store" with
                        ' sFileServerName "FS01" becomes "\\FS01\Docs\Store\". If neither form
                        ' exists, _DM_FILESTORE keeps the database value and no error is raised.
                        sUpdatedFS = "\\" & Replace(sFileServerLocation, Directory.GetDirectoryRoot(sFileServerLocation), sFileServerName & "\") & "\"
                        If CheckVALNEVIKFileStorePath(sUpdatedFS) Then
                            _DM_FILESTORE = sUpdatedFS
                        End If
                    End If
                End If
            Else
                Call writeReport("LoadConfigurationVariables - Reading from VALNEVIK database configuration entry ...", 0)
                If Not CheckVALNEVIKFileStorePath(_DM_FILESTORE) Then
                    ' Same root-to-UNC rewrite, using the server name stored in the database. An
                    ' unreachable result is not an error, and the original path is kept.
                    sUpdatedFS = "\\" & Replace(_DM_FILESTORE, Directory.GetDirectoryRoot(_DM_FILESTORE), _DM_FILESTORE_SERVER & "\") & "\"
                    If CheckVALNEVIKFileStorePath(sUpdatedFS) Then
                        _DM_FILESTORE = sUpdatedFS
                    End If
                End If
            End If
        Catch ex As Exception
            Call writeReport("LoadConfigurationVariables - Error: " & ex.Message, -1)
            Throw ex
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when Directory.Exists confirms the folder. Any exception is logged and
    ''' treated as False, so callers fall through to their alternative path.
    ''' </summary>
    Private Function CheckVALNEVIKFileStorePath(ByVal inFSPath As String) As Boolean

        Try
            If Directory.Exists(inFSPath) Then
                Return True
            End If
        Catch ex As Exception
            Call writeReport("CheckVALNEVIKFileStorePath - Error: DM_FILESTORE is not exists or accessible from this machine, please consult VALNEVIK AE Consultant to rectify this problem", -1)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns the KeyValue of the first matching Configuration row, or Nothing when no row
    ''' matches. Connection or query errors are logged and rethrown.
    ''' </summary>
    Private Function GetFileStoreValue(ByVal inKeyName As String) As String
        Dim oDBReader As SqlDataReader
        Dim sResult As String = Nothing
        Dim oConnDB As New SqlConnection(_ValnevikAEConnectionString)
        Dim oSqlComm As New SqlCommand

        Try
            oConnDB.Open()
            oSqlComm.Connection = oConnDB
            oSqlComm.CommandType = CommandType.Text

            oSqlComm.CommandText = "SELECT KeyValue FROM Configuration WHERE KeyName=@KeyName"

            oSqlComm.Parameters.Clear()
            oSqlComm.Parameters.AddWithValue("@KeyName", inKeyName)

            oDBReader = oSqlComm.ExecuteReader()
            If oDBReader.Read Then

                sResult = oDBReader("KeyValue").ToString

            End If

            oDBReader.Close()

        Catch ex As Exception
            Call writeReport("GetFileStoreValue - Error: " & ex.Message, -1)
            Throw ex
        Finally
            oSqlComm.Dispose()
            oConnDB.Close()
        End Try

        Return sResult
    End Function

    ''' <summary>
    ''' Acts only when openPdf is set. The viewer is created when absent and must be added to Panel2
    ''' (through CreateNewPictureBox("pdf")) before FILETOLOAD is set. Errors are logged and shown
    ''' in a message box instead of propagating.
    ''' </summary>
    Private Sub DisplayFile()
        Try
            If openPdf Then
                Call writeReport("Loading file from " & _sSelectedFileToCopy & " for display  ...", 0)
                ' ClearPreviewWindow disposes the viewer and sets it to Nothing, so after a clear
                ' this always builds a new instance.
                If oPdfView Is Nothing Then
                    oPdfView = New pdfviewercontrol.pdfViewerControl
                End If

                Call CreateNewPictureBox("pdf")
                oPdfView.FILETOLOAD = _sSelectedFileToCopy

                Call writeReport("File from " & _sSelectedFileToCopy & " for display  ... loaded", 0)
            End If
        Catch ex As Exception
            Call writeReport("DisplayFile - Error: " & ex.Message, -1)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the preview only in the state "file exists, _bNoDocumentLoaded set, _bDocumentLoaded
    ''' clear". A missing file just repaints its message. Any other state clears all three flags,
    ''' and the next Paint then shows the "Select a file to preview" prompt.
    ''' </summary>
    Private Sub MainForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.DoubleBuffered = True
        ' Layout stays suspended while the panel is cleared and rebuilt, and ResumeLayout in
        ' Finally restores it even if the reload throws.
        Me.SuspendLayout()

        Try
            If Not _bFileNotExists And _bNoDocumentLoaded And Not _bDocumentLoaded Then
                Call ClearPreviewWindow()
                Call DisplayFile()
            ElseIf _bFileNotExists Then
                PreviewPictureBox.Invalidate()
            Else
                Call ResetErrorFlag()
            End If

        Catch ex As Exception
            Call writeReport("MainForm_Resize - Error: " & ex.Message, -1)
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Same reload, repaint or reset decision as MainForm_Resize, because moving the splitter also
    ''' changes the preview area's size.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        Try
            If Not _bFileNotExists And _bNoDocumentLoaded And Not _bDocumentLoaded Then
                Call ClearPreviewWindow()
                Call DisplayFile()
            ElseIf _bFileNotExists Then
                PreviewPictureBox.Invalidate()
            Else
                Call ResetErrorFlag()
            End If

        Catch ex As Exception
            Call writeReport("SplitContainer1_SplitterMoved - Error: " & ex.Message, -1)
        End Try
    End Sub

    Private Sub DisplayNoFileFoundImage(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim _sFont As New Drawing.Font("Arial", 12, FontStyle.Regular)
        Dim _tPoint As Point
        Dim _tSize As Size
        Dim _tRect As Rectangle
        Dim _g As Graphics

        Try
            ' The text box starts at the centre of the picture box rather than being centred on
            ' it. A 400x300 box gives a 200x50 rectangle at (200,150), and the Double result of
            ' Width / 2 is rounded to an Integer, so 401 / 2 = 200.5 becomes 200.
            _tPoint = New Point(PreviewPictureBox.Width / 2, PreviewPictureBox.Height / 2)
            _tSize = New Size(PreviewPictureBox.Width / 2, 50)
            _tRect = New Rectangle(_tPoint, _tSize)
            _g = e.Graphics

            ' Quality settings
            _g.SmoothingMode = SmoothingMode.AntiAlias
            _g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            _g.CompositingQuality = CompositingQuality.HighQuality

            _g.DrawString("File not found", _sFont, System.Drawing.SystemBrushes.ButtonShadow, _tRect)
        Catch ex As Exception
            Call writeReport("DisplayNoFileFoundImage - Error: " & ex.Message, -1)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as DisplayNoFileFoundImage, with a different message.
    ''' </summary>
    Private Sub DisplayNoPreviewImage(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim _sFont As New Drawing.Font("Arial", 12, FontStyle.Regular)
        Dim _tPoint As Point
        Dim _tSize As Size
        Dim _tRect As Rectangle
        Dim _g As Graphics

        Try
            _tPoint = New Point(PreviewPictureBox.Width / 2, PreviewPictureBox.Height / 2)
            _tSize = New Size(PreviewPictureBox.Width / 2, 50)
            _tRect = New Rectangle(_tPoint, _tSize)
            _g = e.Graphics

            ' Quality settings
            _g.SmoothingMode = SmoothingMode.AntiAlias
            _g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            _g.CompositingQuality = CompositingQuality.HighQuality

            _g.DrawString("No preview available", _sFont, System.Drawing.SystemBrushes.ButtonShadow, _tRect)
        Catch ex As Exception
            Call writeReport("DisplayNoPreviewImage - Error: " & ex.Message, -1)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as DisplayNoFileFoundImage, with a different message.
    ''' </summary>
    Private Sub DisplayNoFileSelectedImage(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim _sFont As New Drawing.Font("Arial", 12, FontStyle.Regular)
        Dim _tPoint As Point
        Dim _tSize As Size
        Dim _tRect As Rectangle
        Dim _g As Graphics

        Try
            _tPoint = New Point(PreviewPictureBox.Width / 2, PreviewPictureBox.Height / 2)
            _tSize = New Size(PreviewPictureBox.Width / 2, 50)
            _tRect = New Rectangle(_tPoint, _tSize)
            _g = e.Graphics

            ' Quality settings
            _g.SmoothingMode = SmoothingMode.AntiAlias
            _g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            _g.CompositingQuality = CompositingQuality.HighQuality

            _g.DrawString("Select a file to preview", _sFont, System.Drawing.SystemBrushes.ButtonShadow, _tRect)
        Catch ex As Exception
            Call writeReport("DisplayNoFileSelectedImage - Error: " & ex.Message, -1)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A missing file takes precedence. When neither loaded flag is set the select-a-file prompt is
    ''' drawn, and when either flag is set nothing is drawn over the box's background.
    ''' </summary>
    Private Sub PreviewPictureBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PreviewPictureBox.Paint
        If _bFileNotExists Then
            Call DisplayNoFileFoundImage(e)
        ElseIf Not _bNoDocumentLoaded And Not _bDocumentLoaded Then
            Call DisplayNoFileSelectedImage(e)
        ElseIf Not _bDocumentLoaded And Not _bNoDocumentLoaded Then
            Call DisplayNoPreviewImage(e)
        End If
    End Sub

    ''' <summary>
    ''' Any value other than "pdf" adds a new fill-docked PictureBox with a fixed HTML background
    ''' colour. The "pdf" path needs oPdfView to exist already, which DisplayFile ensures.
    ''' </summary>
    Private Sub CreateNewPictureBox(Optional ByVal _sDocType As String = "")
        Dim _tColor As Drawing.Color

        _tColor = ColorTranslator.FromHtml("#646464")

        Try
            If _sDocType <> "pdf" Then
                PreviewPictureBox = New PictureBox
                PreviewPictureBox.Dock = DockStyle.Fill
                PreviewPictureBox.BackColor = _tColor
                SplitContainer1.Panel2.Controls.Add(PreviewPictureBox)
            Else
                oPdfView.Dock = DockStyle.Fill
                SplitContainer1.Panel2.Controls.Add(oPdfView)
            End If
        Catch ex As Exception
            Call writeReport("CreateNewPictureBox - Error: " & ex.Message, -1)
        End Try

    End Sub

    ''' <summary>
    ''' Disposes the PDF viewer, drops the PictureBox reference and removes every control from
    ''' Panel2, so the next Create call starts with an empty panel. The argument is not read.
    ''' </summary>
    Private Sub ClearPreviewWindow(Optional ByVal _sDocType As String = "")
        Try
            If Not oPdfView Is Nothing Then
                oPdfView.Dispose()
                oPdfView = Nothing
            End If
            PreviewPictureBox = Nothing
            SplitContainer1.Panel2.Controls.Clear()
        Catch ex As Exception
            Call writeReport("ClearPreviewWindow - Error: " & ex.Message, -1)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a fill-docked, multiline RichTextBox with both scroll bars to Panel2. The indent of 10
    ''' applies to the current selection point, so text typed or added there starts indented.
    ''' </summary>
    Private Sub CreateNewRichTextBox()
        Try
            PreviewRichTextBox = New RichTextBox
            PreviewRichTextBox.Dock = DockStyle.Fill
            PreviewRichTextBox.Multiline = True
            PreviewRichTextBox.ScrollBars = RichTextBoxScrollBars.Both
            PreviewRichTextBox.SelectionIndent = 10
            SplitContainer1.Panel2.Controls.Add(PreviewRichTextBox)
        Catch ex As Exception
            Call writeReport("CreateNewRichTextBox - Error: " & ex.Message, -1)
        End Try
    End Sub

    ''' <summary>
    ''' Docks the caller's control to fill Panel2 without clearing the panel first. Callers that
    ''' want it to be the only preview control must clear Panel2 beforehand.
    ''' </summary>
    Private Sub AddControlToPreviewPanel(ByVal inControlToAdd As Control)
        Try
            inControlToAdd.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(inControlToAdd)
        Catch ex As Exception
            Call writeReport("AddControlToPreviewPanel - Error: " & ex.Message, -1)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every control in Panel2, not only the RichTextBox.
    ''' </summary>
    Private Sub ClearPreviewRichTextBox()
        PreviewRichTextBox = Nothing
        SplitContainer1.Panel2.Controls.Clear()
    End Sub


    ''' <summary>
    ''' With all three flags false, Paint falls into the select-a-file prompt, and resize or
    ''' splitter moves no longer reload the file.
    ''' </summary>
    Private Sub ResetErrorFlag()
        _bFileNotExists = False
        _bNoDocumentLoaded = False
        _bDocumentLoaded = False
    End Sub

    ''' <summary>
    ''' Refresh forces an immediate repaint, so the text appears even while the UI thread stays busy
    ''' with synchronous work.
    ''' </summary>
    Private Sub SetStatusLabel(ByVal inText As String)
        StatusLabel.Text = inText
        StatusLabel.Invalidate()
        StatusStrip1.Refresh()
    End Sub

    Private Sub AboutINimbusToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutIPortalToolStripMenuItem.Click
        AboutFolderMate.ShowDialog()
    End Sub

    ''' <summary>
    ''' The Tools menu is hidden before the admin program starts with "-a" from the application
    ''' folder. Launch errors are ignored, and the menu stays hidden even if Start fails.
    ''' </summary>
    Private Sub AdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdminToolStripMenuItem.Click
        Try
            Me.ToolsToolStripMenuItem.Visible = False

            System.Diagnostics.Process.Start(Path.Combine(Application.StartupPath, "Cloud Filer Admin.exe"), "-a")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Switches the tree view to the stored cloud node set only when it has been loaded. The view
    ''' flags are set so that only the cloud flag is true, and only this button's colour is changed
    ''' here. Exceptions are ignored.
    ''' </summary>
    Private Sub btnDisplayCloud_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDisplayCloud.Click
        Try
            Me.TableLayoutPanel1.SuspendLayout()
            If Not oCloudNodes Is Nothing Then
                _bDisplayCloudView = True
                _bDisplayIpadView = False
                _bDisplayIphoneView = False
                _bDisplayPBView = False
                _bDisplaySCMView = False
                _bDisplaySPView = False
                btnDisplayCloud.BackColor = Color.White
                ' Clearing first detaches the stored root, because a TreeNode still attached to a
                ' tree cannot be added again.
                FolderTreeView.Nodes.Clear()
                FolderTreeView.Nodes.Add(oCloudNodes)
                oCloudNodes.Expand()
                ' The record count path joins the CheckDirectory result for sCloudPortalPath with
                ' the node's FullPath. The tablet view below passes the node's FullPath alone.
                Call SetCurrentViewNumberOfRecords(CheckDirectory(sCloudPortalPath) & oCloudNodes.FullPath, "Cloud Filer", False, Nothing)
                sCurrentViewDisplay = "Cloud Filer"
            End If
            Me.TableLayoutPanel1.Refresh()
            Me.TableLayoutPanel1.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same view switch as the cloud button, applied to the tablet node set. Only the tablet flag
    ''' is left true.
    ''' </summary>
    Private Sub btnDisplayIpadView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDisplayIpadView.Click
        Try
            Me.TableLayoutPanel1.SuspendLayout()
            If Not oTabletNodes Is Nothing Then
                _bDisplayIpadView = True
                _bDisplayCloudView = False
                _bDisplayIphoneView = False
                _bDisplayPBView = False
                _bDisplaySCMView = False
                _bDisplaySPView = False

                btnDisplayIpadView.BackColor = Color.White
                FolderTreeView.Nodes.Clear()

                FolderTreeView.Nodes.Add(oTabletNodes)
                oTabletNodes.Expand()
                Call SetCurrentViewNumberOfRecords(oTabletNodes.FullPath, "Tablet Device", False, Nothing)
                sCurrentViewDisplay = "Tablet Device"
            End If
            Me.TableLayoutPanel1.Refresh()
            Me.TableLayoutPanel1.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

End Class
