Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CloudFiler
Imports Xunit

Namespace SharePoint
    ''' <summary>
    ''' A SharePoint site for the client-library stand-in: http://127.0.0.1/sites/cf is the folder
    ''' sites/cf under a temp SHAREPOINT_SITES_ROOT. Library Filing keeps new files checked out
    ''' (ForceCheckout) and holds A001\Tax\old.pdf.
    ''' </summary>
    Friend Class Site
        Implements IDisposable
        Public Const Url As String = "http://127.0.0.1/sites/cf"
        ''' <summary>
        ''' Each Site gets a random eight-character folder, so no two tests share a library on disk.
        ''' </summary>
        Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "cfsp-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Public ReadOnly Library As String = Path.Combine(Root, "sites", "cf", "Filing")

        Sub New()
            Directory.CreateDirectory(Path.Combine(Library, "A001", "Tax"))
            File.WriteAllText(Path.Combine(Library, "A001", "Tax", "old.pdf"), "%PDF")
            ' The .spfields file sits in sites/cf. It holds tab-separated lines of item, field,
            ' type and value; this line gives the library Filing ForceCheckout = True.
            File.WriteAllText(Path.Combine(Library, "..", ".spfields"), "Filing" & vbTab & "ForceCheckout" & vbTab & "Boolean" & vbTab & "True" & vbLf)
            ' The environment variable applies to the whole process until Dispose clears it.
            Environment.SetEnvironmentVariable("SHAREPOINT_SITES_ROOT", Root)
        End Sub

        ''' <summary>A field value the stand-in keeps for an item (the .spfields line beside it).</summary>
        Public Function Field(sItem As String, sField As String) As String
            ' This reads the .spfields file in the item's folder and takes the last line that
            ' starts with the item's name and field, so a later line wins. For "A001/Tax/note.txt"
            ' it reads Filing\A001\Tax\.spfields and looks for "note.txt<Tab>CheckOutType<Tab>".
            Dim sLine As String = File.ReadAllLines(Path.Combine(Library, Path.GetDirectoryName(sItem), ".spfields")).LastOrDefault(Function(l) l.StartsWith(Path.GetFileName(sItem) & vbTab & sField & vbTab))
            ' The value is the fourth column; with no matching line, ?. makes the result Nothing.
            Return sLine?.Split(vbTab(0))(3)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Environment.SetEnvironmentVariable("SHAREPOINT_SITES_ROOT", Nothing)
            Directory.Delete(Root, True)
        End Sub
    End Class

    <Collection("CloudFiler jobs")>
    Public Class CloudFilerSharePoint
        ''' <summary>
        ''' Public and non-public flags together let Invoke reach methods of either visibility.
        ''' </summary>
        Private Shared ReadOnly Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

        ''' <summary>Cloud Filer Admin's own load and save of the settings database, with SharePoint on and the custom library.</summary>
        Private Shared Sub AdminSavesSharePoint(s As CloudFilerApp.Seat, sLibrary As String)
            Using f As New CloudFilerAdmin.Form1()
                ' The form is pointed at this seat's own cpconfig.mdb instead of its default path.
                Admin.SetField(f, "_sConfigDBFullpath", Path.Combine(s.Settings, "cpconfig.mdb"))
                ' The form runs its loads from that database before its fields are changed, as the
                ' admin window does before a save.
                Admin.Run(f, "LoadIntegrationType")
                Admin.Run(f, "LoadSystemSetting")
                f.txtDirectoryStrucPath.Text = s.Clients
                f.CheckBoxUseSP.Checked = True
                f.TextBoxSiteURI.Text = "127.0.0.1/sites/cf" ' as typed, without its scheme
                f.TextBoxSPUsername.Text = "filer"
                f.TextBoxSPPassword.Text = "secret"
                f.CheckBoxSPUseCustomRootFolder.Checked = True
                f.TextBoxUseSPCustomFolder.Text = sLibrary
                Admin.Run(f, "SaveSystemSetting")
            End Using
        End Sub

        ''' <summary>The saved settings, the window shown, client A001 picked with Go and the SharePoint view; its folder tree.</summary>
        Private Shared Function SharePointView(s As CloudFilerApp.Seat) As TreeView
            ' A new start has no SharePoint session yet; the module keeps an earlier test's, on that test's site.
            CloudFilerApp.Globals("_oSharepoint") = Nothing
            ' "Filing" is the library Site creates, so the view lists what it holds.
            AdminSavesSharePoint(s, "Filing")
            s.Show()
            s.Go("A001")
            ' ButtonSP_Click switches the main window to its SharePoint view; the folder tree then
            ' shows the library.
            s.Run("ButtonSP_Click", Nothing, EventArgs.Empty)
            Return s.Tree("FolderTreeView")
        End Function

        <Fact>
        Public Sub View_ShowsTheLibraryFolders_DraggedDocumentIsFiledCheckedInAndApproved()
            Using oSite As New Site(), s As New CloudFilerApp.Seat(bShow:=False)
                File.WriteAllText(Path.Combine(s.Dir("clients", "A001"), "note.txt"), "note")
                ' Listed before Tax's own old.pdf, a deeper old.pdf must not take its place.
                File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(oSite.Library, "A001", "Tax", "2023")).FullName, "old.pdf"), "%PDF")
                ' The library holds a pending status for the coming file, as a moderated library gives it.
                File.AppendAllText(Path.Combine(oSite.Library, "A001", "Tax", ".spfields"), "note.txt" & vbTab & "_ModerationStatus" & vbTab & "Int32" & vbTab & "2" & vbLf)
                Dim oTree As TreeView = SharePointView(s)
                Assert.Equal("Sharepoint", CloudFilerApp.Globals("sCurrentViewDisplay"))
                Dim oTax As TreeNode = oTree.Nodes(0).Nodes("Tax")
                ' Tax must list "2023" and then its own old.pdf. A deeper old.pdf appearing there
                ' would change this text.
                Assert.Equal({"A001", "2023 old.pdf"}, {oTree.Nodes(0).Text, String.Join(" ", oTax.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))})

                Dim oDocs As TreeView = s.Tree("DocumentDataTreeView")
                ' Selecting note.txt in the document tree and dropping it on Tax starts the
                ' upload. s.Dialogs answers the confirmation prompt.
                s.Click(oDocs, oDocs.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "note.txt"))
                s.Drop(oTree, oTax)
                Assert.Contains("Upload the selected file?", s.Dialogs.Seen)
                Assert.Equal("note", File.ReadAllText(Path.Combine(oSite.Library, "A001", "Tax", "note.txt")))
                ' No CheckOutType line means the file was checked in. The comment is empty, and
                ' status "0" comes after the pending "2", which Field's last-line rule picks up.
                Assert.Equal({Nothing, "", "0"}, {oSite.Field("A001/Tax/note.txt", "CheckOutType"), oSite.Field("A001/Tax/note.txt", "_CheckinComment"), oSite.Field("A001/Tax/note.txt", "_ModerationStatus")})
                ' UploadDocument tells the drop that the upload succeeded.
                Dim sLog As String = Directory.GetFiles(Path.Combine(s.Config, "Logfiles"), "*_AuditTrail.log").Single()
                Assert.Contains("Uploading file to Sharepoint server ... success", File.ReadAllText(sLog))
            End Using
        End Sub

        <Fact>
        Public Sub View_NewFolderAndRename_AreMadeInTheLibrary()
            Using oSite As New Site(), s As New CloudFilerApp.Seat(bShow:=False)
                s.Dir("clients", "A001")
                Dim oTree As TreeView = SharePointView(s)
                ' With Tax selected, the new folder becomes Tax's last child, and typing Payroll
                ' commits its name to the library.
                oTree.SelectedNode = oTree.Nodes(0).Nodes("Tax")
                s.Run("NewFolderToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                CloudFilerApp.MenuJobs.Type(oTree, oTree.SelectedNode.Nodes.Cast(Of TreeNode).Last(), "Payroll")
                Assert.True(Directory.Exists(Path.Combine(oSite.Library, "A001", "Tax", "Payroll")))
                Dim oTax As TreeNode = oTree.Nodes(0).Nodes("Tax")
                ' LabelEdit must be on for BeginEdit to open the label; typing Tax2026 then
                ' renames the library folder.
                oTree.LabelEdit = True
                oTax.BeginEdit()
                CloudFilerApp.MenuJobs.Type(oTree, oTax, "Tax2026")
                ' Only Tax2026 is left under A001, so the folder was renamed rather than copied,
                ' and old.pdf moved with it.
                Assert.Equal({"Tax2026"}, Directory.GetDirectories(Path.Combine(oSite.Library, "A001")).Select(AddressOf Path.GetFileName))
                Assert.True(File.Exists(Path.Combine(oSite.Library, "A001", "Tax2026", "old.pdf")))
            End Using
        End Sub

        ''' <summary>A SharepointClass connected to the site as the program connects it, on library sLibrary.</summary>
        Private Shared Function Connected(sLibrary As String) As Object
            ' These globals are read when connecting, so they are set before ConnectToSharepoint
            ' to select library sLibrary.
            CloudFilerApp.Globals("iUSECustomRootFolder") = 1
            CloudFilerApp.Globals("sSPCustomRootFolder") = sLibrary
            Dim oSp As New SharepointClass()
            Assert.True(CBool(Invoke(oSp, "ConnectToSharepoint", Site.Url, "filer", "secret")))
            Return oSp
        End Function

        Private Shared Function Invoke(oSp As Object, sName As String, ParamArray oArgs() As Object) As Object
            ' Overloads are told apart only by parameter count, and the first method matching both
            ' name and count is the one invoked.
            Return oSp.GetType().GetMethods(Flags).First(Function(m) m.Name = sName AndAlso m.GetParameters().Length = oArgs.Length).Invoke(oSp, oArgs)
        End Function

        <Fact>
        Public Sub Folders_CreatedAlongAPath_RenamedInPlace_AndANameClashFilesUnderANumberedName()
            Using oSite As New Site()
                Dim oSp As Object = Connected("Filing")
                ' Every missing level along A001\Tax\2025\Q1 must be created.
                Assert.True(CBool(Invoke(oSp, "CheckAndCreateFolder", "A001\Tax\2025\Q1")))
                Assert.True(Directory.Exists(Path.Combine(oSite.Library, "A001", "Tax", "2025", "Q1")))

                Assert.True(CBool(Invoke(oSp, "RenameFolder", "A001\Tax\2025", "A001\Tax\FY2025")))
                Assert.Equal({"FY2025"}, Directory.GetDirectories(Path.Combine(oSite.Library, "A001", "Tax")).Select(AddressOf Path.GetFileName))
                Assert.True(Directory.Exists(Path.Combine(oSite.Library, "A001", "Tax", "FY2025", "Q1")))

                ' A name without its extension that is taken already gets the next free number.
                Dim sFile As String = Path.Combine(oSite.Root, "old.pdf")
                File.WriteAllText(sFile, "%PDF-new")
                ' The name "old" has no extension but clashes with old.pdf, so the file is stored
                ' as old(1).pdf.
                Assert.True(CBool(Invoke(oSp, "UploadDocument", sFile, "A001\Tax", "old", False, False)))
                Assert.Equal("%PDF-new", File.ReadAllText(Path.Combine(oSite.Library, "A001", "Tax", "old(1).pdf")))
                ' A drop passes the file's own name; that taken too, the next free number is used.
                Dim oUpload As Threading.Tasks.Task(Of Object) = Threading.Tasks.Task.Run(Function() Invoke(oSp, "UploadDocument", sFile, "A001\Tax", "old.pdf", False, False))
                Assert.True(oUpload.Wait(TimeSpan.FromMinutes(1)) AndAlso CBool(oUpload.Result))
                ' old.pdf and old(1).pdf are both taken, so old(2).pdf is next.
                Assert.Equal("%PDF-new", File.ReadAllText(Path.Combine(oSite.Library, "A001", "Tax", "old(2).pdf")))
            End Using
        End Sub

        <Fact>
        Public Sub MissingLibrary_ServerExceptionIsCaught_NothingIsFiledOrFound()
            Using oSite As New Site()
                ' No Archive folder exists under sites/cf, so every call below talks to a library
                ' the site lacks.
                Dim oSp As Object = Connected("Archive")
                Dim sFile As String = Path.Combine(oSite.Root, "new.pdf")
                File.WriteAllText(sFile, "%PDF")
                Assert.False(CBool(Invoke(oSp, "UploadDocument", sFile, "A001\Tax", "new.pdf", False, False)))
                Assert.False(CBool(Invoke(oSp, "ValidateFolderOnRemoteServer", "A001")))
                Assert.Null(Invoke(oSp, "GetRemoteFolderList", "Archive", "A001"))
                ' None of the failed calls may create the missing library on disk.
                Assert.False(Directory.Exists(Path.Combine(oSite.Root, "sites", "cf", "Archive")))
            End Using
        End Sub
    End Class
End Namespace
