Imports System.IO
Imports SCMLib
Imports Xunit

Namespace SCM
    ''' <summary>SCMCCHClass's jobs, as CloudFiler and Cloud Filer Admin call them, against the stand-in.</summary>
    <Collection("SCM stand-in")>
    Public Class ScmClassJobs
        ''' <summary>
        ''' The collection's shared fixture. Its Area and Folder are the Acme Ltd area and its
        ''' Accounts folder that every test here works in.
        ''' </summary>
        Private ReadOnly fx As ScmSite
        Sub New(fx As ScmSite)
            Me.fx = fx
        End Sub

        <Fact>
        Public Sub LogIn_GetsASession()
            Assert.False(String.IsNullOrEmpty(ScmSite.Session(fx.Client())))
        End Sub

        <Fact>
        Public Sub RetrieveWebSpaces_WritesTheAreasAndFoldersToFolderInfoXml()
            Dim sDir As String = ScmSite.TempDir()
            Dim c As SCMCCHClass = fx.Client()
            ' Given a folder, RetrieveWebSpaces writes folderInfo.xml there, with each area's id
            ' and its folders' ids keyed by path.
            Assert.True(c.RetrieveWebSpaces(sDir))
            Dim oArea = ScmSite.Xml(Path.Combine(sDir, "folderInfo.xml")).SelectSingleNode("/webspaces/webspace[@name='Acme Ltd']")
            Assert.Equal(CStr(fx.Area), oArea.Attributes("id").Value)
            Assert.Equal(CStr(fx.Folder), oArea.SelectSingleNode("folders/folder[@name='/Accounts']/@id").Value)
            Using ScmSite.ConfigAside()
                ' With no folder given, the listing is written to ScmSite.FolderInfo instead.
                Assert.True(c.RetrieveWebSpaces())
                Assert.True(File.Exists(ScmSite.FolderInfo))
            End Using
        End Sub

        <Fact>
        Public Sub GetWebSpaceFilesAndGetFolderIdFromName()
            ' New Byte(99) has indexes 0 to 99, so it holds 100 bytes, matching FileSize = 100
            ' below.
            fx.Service.AddUserFile(fx.Area, fx.Folder, "Minutes", "doc", New Byte(99) {})
            Dim c As SCMCCHClass = fx.Client()
            Dim oRows = c.GetWebSpaceFiles(fx.Area, fx.Folder).Tables("file").Rows.Cast(Of DataRow)
            Assert.Contains(oRows, Function(r) r("obName") = "Minutes" AndAlso r("FileSize") = 100)
            c.RetrieveWebSpaces(ScmSite.TempDir())
            ' Each name lookup in these tests follows a fresh RetrieveWebSpaces. The folder is
            ' named without its leading slash.
            Assert.Equal(CStr(fx.Folder), c.GetFolderIdFromName(fx.Area, "Accounts"))
        End Sub

        <Fact>
        Public Sub CreateNewCategoryThenUpdateCategory()
            Dim c As SCMCCHClass = fx.Client()
            Dim sId As String = c.CreateNewCategory(fx.Area, "Tax", "", fx.Folder)
            ' The rename keeps the category's id. After a new listing, "Tax 2025" finds sId, and
            ' the old name "Tax" finds nothing, answered as "".
            c.UpdateCategory(fx.Area, sId, "Tax 2025", fx.Folder)
            c.RetrieveWebSpaces(ScmSite.TempDir())
            Assert.Equal(sId, c.GetFolderIdFromName(fx.Area, "Tax 2025", fx.Folder))
            Assert.Equal("", c.GetFolderIdFromName(fx.Area, "Tax", fx.Folder))
        End Sub

        <Fact>
        Public Sub UploadFile_WithoutAndWithNotification()
            Dim sFile As String = Path.Combine(ScmSite.TempDir(), "report.pdf")
            ' A 120000-byte file, so FileSize below can be checked against an exact count.
            File.WriteAllBytes(sFile, ScmSite.Bytes(120000))
            Dim c As SCMCCHClass = fx.Client()
            Assert.True(c.UploadFile(sFile, fx.Folder, fx.Area, "Report", "Year end"))
            Assert.True(c.UploadFile(sFile, fx.Folder, fx.Area, "Report 2", inNotifyiUpload:=True, inSCMDocumentUploadPath:="Accounts/report.pdf"))
            Dim oRows = c.GetWebSpaceFiles(fx.Area, fx.Folder).Tables("file").Rows.Cast(Of DataRow)
            Assert.Contains(oRows, Function(r) r("obName") = "Report" AndAlso r("FileDescription") = "Year end" AndAlso r("FileSize") = 120000 AndAlso r("FileLabel") = "pdf")
            Assert.Contains(oRows, Function(r) r("obName") = "Report 2")
            Assert.Contains("Accounts/report.pdf", fx.Service.Notifications)
            ' A notice needs the document's path: without it nothing is sent, and the answer is False.
            Assert.False(c.UploadFile(sFile, fx.Folder, fx.Area, "Report 3", inNotifyiUpload:=True))
        End Sub

        <Fact>
        Public Sub CreateNewWebSpaceFolderUserAndAssignPermission()
            Dim c As SCMCCHClass = fx.Client()
            ' CreateNewWebSpace answers the new area's id as an Integer. The "&" in the name is
            ' passed as it stands.
            Dim iArea As Integer = c.CreateNewWebSpace("Bell & Co")
            Dim iFolder As Integer = c.CreateNewFolder(iArea, "Letters", "", 0)
            Assert.Equal("", c.CreateNewUser(iArea, "ann@example.com", "Ann", "Bell", "annb", "pw"))
            Assert.True(c.AssignPermission("ann@example.com", iArea, inCategoryId:=iFolder))
            Dim oPermission As DataRow = c.GetFolderPermission(iArea, iFolder).Tables(0).Rows(0)
            ' The permission row names the user by first and last name ("Ann Bell"), and CanView
            ' reads "True".
            Assert.Equal({"Ann Bell", "True"}, {CStr(oPermission("Name")), CStr(oPermission("CanView"))})
            c.RetrieveWebSpaces(ScmSite.TempDir())
            Assert.Equal(CStr(iFolder), c.GetFolderIdFromName(iArea, "Letters"))
        End Sub
    End Class
End Namespace
