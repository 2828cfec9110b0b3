''' <summary>
''' Lets the user pair one local folder with one cloud folder, each picked by name from a list of
''' subfolders. The Find buttons open a folder browser, remember the chosen parent path, and fill
''' the matching list view with that folder's immediate subdirectories. Hovering over a list shows
''' that remembered path as a tooltip. OK accepts only when exactly one item is selected in each
''' list, stores the two names in sLocalSelectedText and sCloudSelectedText, and closes with
''' DialogResult.OK. On load the dialog checks that a DSN is configured and offers to open the admin
''' tool when it is not.
''' </summary>
Public Class ClientSearchDialog

    Private sLocalText As String = ""
    Private sCloudText As String = ""

    ''' <summary>
    ''' Parent folder last picked for each list, which is also the text that list's tooltip shows.
    ''' </summary>
    Private sSelectedLocalPath As String
    Private sSelectedCloudPath As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Both lists must have a selection before the per-list counts are checked, and a multiple
        ' selection in either list exits without closing the dialog.
        If ListViewLocal.SelectedItems.Count <> 0 And ListViewCloud.SelectedItems.Count <> 0 Then
            If ListViewLocal.SelectedItems.Count > 1 Then
                MsgBox("Please only select one folder", MsgBoxStyle.Critical, "To many folder selected")
                Exit Sub
            Else
                sLocalSelectedText = ListViewLocal.SelectedItems.Item(0).Text
            End If
            If ListViewCloud.SelectedItems.Count > 1 Then
                MsgBox("Please only select one folder", MsgBoxStyle.Critical, "To many folder selected")
                Exit Sub
            Else
                sCloudSelectedText = ListViewCloud.SelectedItems.Item(0).Text
            End If
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' Cloud is checked first, so when both lists are empty only the cloud message appears.
            If ListViewCloud.SelectedItems.Count = 0 Then
                MsgBox("Please select one folder from Cloud Folder List", MsgBoxStyle.Critical, "Folder Missing")
            Else
                If ListViewLocal.SelectedItems.Count = 0 Then
                    MsgBox("Please select one folder from Local Folder Lis", MsgBoxStyle.Critical, "Folder Missing")
                End If
            End If
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            ' Only validation runs here: an empty lookup text, or a failed connection test using
            ' sDsn with its login and password, is reported through the shared catch as a message
            ' box.
            If txtLookupText.Text = "" Then
                Throw New Exception("Please enter text to search")
            Else
                If Not TestDSNConnection(sDsn, sDsnLogin, sDsnPassword) Then
                    Throw New Exception("Can not connect to database, please check your DSN connection")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Lookup Error")
        End Try
    End Sub

    Private Sub ClientSearchDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The prompt appears only when both the DSN and its login are empty. Declining closes the
        ' dialog, while a failure to start the admin tool with -a is ignored and loading carries
        ' on.
        If sDsn = "" And sDsnLogin = "" Then
            If MsgBox("Data Connection required is missing" & vbNewLine &
                      "would you like to launch Cloud Filer setting?", MsgBoxStyle.YesNo, "DSN Missing") = MsgBoxResult.Yes Then
                Try
                    System.Diagnostics.Process.Start(System.IO.Path.Combine(Application.StartupPath, "Cloud Filer Admin.exe"), "-a")
                Catch ex As Exception
                End Try
            Else
                Me.Close()
            End If
        End If

        ListViewCloud.Items.Clear()
        ListViewLocal.Items.Clear()

        ' An empty or missing client path skips the listing.
        If _ClientFolderPath <> "" AndAlso IO.Directory.Exists(_ClientFolderPath) Then
            ' Full paths of the immediate subdirectories are kept in aLocalDirectories, and the
            ' list views stay empty until a Find button is used.
            aLocalDirectories = IO.Directory.GetDirectories(_ClientFolderPath).ToArray()
        End If
    End Sub

    Private Sub btnFindLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindLocal.Click
        If LaunchFolderPicker("Local Folder", "ListBoxLocal", _ClientFolderPath) = Windows.Forms.DialogResult.OK Then
            PopulateNodes(sSelectedLocalPath, "Local")
        End If
    End Sub

    Private Sub btnFindCloud_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindCloud.Click
        If LaunchFolderPicker("Cloud Folder", "ListBoxCloud", sConfigurationPathFromFile) = Windows.Forms.DialogResult.OK Then
            PopulateNodes(sSelectedCloudPath, "Cloud")
        End If
    End Sub

    ''' <summary>
    ''' The OK result is set once the browser returns without an exception, whatever button the user
    ''' pressed, and the path is stored only when the browser itself returned OK. An exception
    ''' leaves the default result, so the caller skips repopulating.
    ''' </summary>
    Private Function LaunchFolderPicker(ByVal sDescr As String, ByVal sControlName As String, ByVal sRootFolder As String) As DialogResult
        Dim browseFolder As New FolderBrowserDialog
        browseFolder.RootFolder = Environment.SpecialFolder.MyComputer
        browseFolder.Description = sDescr
        browseFolder.ShowNewFolderButton = True
        browseFolder.SelectedPath = sRootFolder

        Try
            ' Both paths are reset on every call, so picking one list's folder also blanks the
            ' other list's tooltip path.
            sSelectedLocalPath = ""
            sSelectedCloudPath = ""
            If (browseFolder.ShowDialog() = DialogResult.OK) Then
                ' sControlName decides which field receives the path, and any other name stores
                ' nothing.
                Select Case sControlName
                    Case "ListBoxLocal"
                        sSelectedLocalPath = browseFolder.SelectedPath
                    Case "ListBoxCloud"
                        sSelectedCloudPath = browseFolder.SelectedPath
                End Select
            End If
            LaunchFolderPicker = DialogResult.OK
        Catch ex As Exception
            MsgBox("Browse folder - Error: " & ex.Message & " Source Control: " & sControlName)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds one list from the immediate subdirectories of sInText, using each folder's name as
    ''' the item text. A missing path leaves that list cleared, and a folder type other than Local
    ''' or Cloud changes nothing.
    ''' </summary>
    Private Sub PopulateNodes(ByVal sInText As String, ByVal sInFolderType As String)
        Dim di As System.IO.DirectoryInfo
        Dim lvItem As ListViewItem
        Try
            Select Case sInFolderType
                Case "Local"
                    ListViewLocal.Items.Clear()
                    If System.IO.Directory.Exists(sInText) Then
                        For Each dirHolder As String In System.IO.Directory.GetDirectories(sInText)
                            di = New System.IO.DirectoryInfo(dirHolder)
                            lvItem = New ListViewItem
                            lvItem.ImageIndex = 0
                            lvItem.Text = di.Name
                            ListViewLocal.Items.Add(lvItem)
                        Next
                    End If
                Case "Cloud"
                    ListViewCloud.Items.Clear()
                    If System.IO.Directory.Exists(sInText) Then
                        For Each dirHolder As String In System.IO.Directory.GetDirectories(sInText)
                            di = New System.IO.DirectoryInfo(dirHolder)
                            lvItem = New ListViewItem
                            lvItem.ImageIndex = 0
                            lvItem.Text = di.Name
                            ListViewCloud.Items.Add(lvItem)
                        Next
                    End If
            End Select
        Catch ex As Exception
            ' An error partway through the loop, such as on an unreadable folder, leaves the items
            ' already added in the list.
            MsgBox("Populate folder - Error: " & ex.Message & " Source: " & sInFolderType)
        End Try
    End Sub

    Private Sub ListViewLocal_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewLocal.MouseHover
        ' The tooltip stays up for 5000 ms and is empty when no folder has been picked.
        ToolTipSelection.Show(sSelectedLocalPath, ListViewLocal, 5000)
    End Sub

    Private Sub ListViewCloud_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewCloud.MouseHover
        ToolTipSelection.Show(sSelectedCloudPath, ListViewCloud, 5000)
    End Sub
End Class
