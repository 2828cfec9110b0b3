Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace SCM
    ''' <summary>
    ''' SCM in the two programs, through their own handlers behind the licence (CloudFilerApp.Seat):
    ''' the Admin's enable and Validate, CloudFiler's SCM view, filing by drag and category edits.
    ''' </summary>
    <Collection("SCM stand-in")>
    Public Class ScmFormJobs
        Private ReadOnly fx As ScmSite
        Sub New(fx As ScmSite)
            Me.fx = fx
        End Sub

        ''' <summary>
        ''' Cloud Filer Admin's own load of the seat's settings database, the client folder and SCM switched on with the stand-in's address and login,
        ''' its Save, a load again (which sets what Validate uses), then Validate. In a run SCMLib
        ''' writes folderInfo.xml into the loading program's data folder, the one both programs read;
        ''' here the loading program is the test host, so its listing is linked into that folder.
        ''' </summary>
        Private Function AdminEnablesScmAndValidates(s As CloudFilerApp.Seat) As List(Of String)
            Using f As New CloudFilerAdmin.Form1()
                Dim sConfig As String = CStr(Admin.Field(f, "sConfigPath")).Replace("\", "/")
                Directory.CreateDirectory(sConfig)
                Process.Start(New ProcessStartInfo("ln", String.Format("-sf ""{0}"" ""{1}""", ScmSite.FolderInfo, Path.Combine(sConfig, "folderInfo.xml"))) With {.UseShellExecute = False}).WaitForExit()
                Admin.SetField(f, "_sConfigDBFullpath", Path.Combine(s.Settings, "cpconfig.mdb"))
                Admin.Run(f, "LoadIntegrationType")
                Admin.Run(f, "LoadSystemSetting")
                f.txtDirectoryStrucPath.Text = s.Clients
                f.CheckBoxUseSCM.Checked = True
                f.TextBoxSCMURL.Text = fx.Server.SiteUrl
                f.TextBoxSCMUsername.Text = "admin"
                f.TextBoxSCMPassword.Text = "secret"
                Admin.Run(f, "SaveSystemSetting")
                Admin.Run(f, "LoadSystemSetting")
                Admin.Run(f, "ButtonTestSCM_Click_1", Nothing, EventArgs.Empty)
                Return s.Dialogs.Seen
            End Using
        End Function

        ''' <summary>SCM enabled as above, the window shown, sClient picked with Go and the SCM view; its folder tree.</summary>
        Private Function ScmView(s As CloudFilerApp.Seat, sClient As String) As TreeView
            AdminEnablesScmAndValidates(s)
            s.Show()
            s.Go(sClient)
            s.Run("ButtonSCM_Click", Nothing, EventArgs.Empty)
            Return s.Tree("FolderTreeView")
        End Function

        <Fact>
        Public Sub Admin_EnableScmAndValidate()
            Using oAside = ScmSite.ConfigAside(), s As New CloudFilerApp.Seat(bShow:=False)
                Assert.Equal({"Successfully connected to SCM server"}, AdminEnablesScmAndValidates(s))
                Assert.NotNull(ScmSite.Xml(ScmSite.FolderInfo).SelectSingleNode("/webspaces/webspace[@name='Acme Ltd']"))
            End Using
        End Sub

        <Fact>
        Public Sub CloudFiler_ScmView_FilingByDrag_CategoryCreatedAndRenamedByLabel()
            Using oAside = ScmSite.ConfigAside(), s As New CloudFilerApp.Seat(bShow:=False)
                File.WriteAllText(Path.Combine(s.Dir("clients", "Acme Ltd"), "letter.txt"), "Dear client")
                Dim oTree As TreeView = ScmView(s, "Acme Ltd")
                Dim oAccounts As TreeNode = oTree.Nodes(0).Nodes("Accounts")
                Assert.Equal("SCM", CloudFilerApp.Globals("sCurrentViewDisplay"))
                Assert.Equal({"Acme Ltd", CStr(fx.Area), CStr(fx.Folder)}, {oTree.Nodes(0).Text, oTree.Nodes(0).Tag, oAccounts.Tag})

                ' Filing: the document dragged onto the area's folder, its profile given in the dialog.
                s.Dialogs.OnForm = Sub(f)
                                       CloudFilerApp.Ctl(Of TextBox)(f, "TextBoxFileDescr").Text = "Signed"
                                       CloudFilerApp.Ctl(Of Button)(f, "OK_Button").PerformClick()
                                   End Sub
                Dim oDocs As TreeView = s.Tree("DocumentDataTreeView")
                s.Click(oDocs, oDocs.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "letter.txt"))
                s.Drop(oTree, oAccounts)
                Assert.Contains("FileProfileDialog", s.Dialogs.Seen)
                Assert.Single(fx.Service.GetWebSpaceFiles(fx.Wss(), fx.Area, fx.Folder).Tables(0).Select("obName = 'letter' and FileDescription = 'Signed' and FileLabel = 'txt'"))

                ' A new folder's label makes a category under its parent (the filing rebuilt the tree); a new listing shows it.
                oAccounts = oTree.Nodes(0).Nodes("Accounts")
                ' Mono's TreeView ends an edit only once its edit box exists, which a first BeginEdit makes.
                oTree.LabelEdit = True
                oTree.Nodes.Add("x").BeginEdit()
                oTree.Nodes(1).Remove()
                s.Run("FolderTreeView_AfterLabelEdit", oTree, New NodeLabelEditEventArgs(oAccounts.Nodes.Add("New Folder"), "Wages"))
                s.Run("ButtonGO_Click", Nothing, EventArgs.Empty)
                s.Run("ButtonSCM_Click", Nothing, EventArgs.Empty)
                Dim oWages As TreeNode = oTree.Nodes(0).Nodes("Accounts").Nodes("Wages")
                ' Editing its label renames it.
                s.Run("FolderTreeView_AfterLabelEdit", oTree, New NodeLabelEditEventArgs(oWages, "Wages 2025"))
                s.Run("ButtonGO_Click", Nothing, EventArgs.Empty)
                s.Run("ButtonSCM_Click", Nothing, EventArgs.Empty)
                Assert.Equal({"Wages 2025"}, oTree.Nodes(0).Nodes("Accounts").Nodes.Cast(Of TreeNode).Where(Function(n) Equals(n.Tag, oWages.Tag)).Select(Function(n) n.Text))
            End Using
        End Sub

        <Fact>
        Public Sub CloudFiler_ScmView_TopLevelCategoryRenamedAndCreatedByLabel_StayInTheArea()
            Dim iArea As Integer = fx.Service.CreateSampleArea("Baker Ltd", "Documents")
            Using oAside = ScmSite.ConfigAside(), s As New CloudFilerApp.Seat(bShow:=False)
                s.Dir("clients", "Baker Ltd")
                Dim oTree As TreeView = ScmView(s, "Baker Ltd")
                oTree.LabelEdit = True
                oTree.Nodes.Add("x").BeginEdit()
                oTree.Nodes(1).Remove()
                s.Run("FolderTreeView_AfterLabelEdit", oTree, New NodeLabelEditEventArgs(oTree.Nodes(0).Nodes("Documents"), "Papers"))
                s.Run("FolderTreeView_AfterLabelEdit", oTree, New NodeLabelEditEventArgs(oTree.Nodes(0).Nodes.Add("New Folder"), "Letters"))
                s.Run("ButtonGO_Click", Nothing, EventArgs.Empty)
                s.Run("ButtonSCM_Click", Nothing, EventArgs.Empty)
                Assert.Equal({"Baker Ltd", CStr(iArea + 1)}, {oTree.Nodes(0).Text, oTree.Nodes(0).Nodes("Papers").Tag})
                Assert.NotNull(oTree.Nodes(0).Nodes("Letters"))
            End Using
        End Sub
    End Class
End Namespace
