Imports System.IO
Imports System.Windows.Forms
Imports SCMLib
Imports Xunit

Namespace SCM
    ''' <summary>COMClass's jobs, as a COM caller drives it (a plain .NET class on Mono), against the stand-in.</summary>
    <Collection("SCM stand-in")>
    Public Class ComClassJobs
        Private ReadOnly fx As ScmSite
        ''' <summary>
        ''' xUnit builds a new instance of this class for each test, so every test gets its own
        ''' COMClass, and the constructor logs it in before the test runs.
        ''' </summary>
        Private ReadOnly com As New COMClass()
        Sub New(fx As ScmSite)
            Me.fx = fx
            ' Every test relies on this login. Initialised answers an empty string when it
            ' succeeds, not a flag, so the check compares against "".
            Assert.Equal("", com.Initialised(fx.Server.SiteUrl, "admin", "secret"))
        End Sub

        ''' <summary>
        ''' Each listing goes into a new temporary folder, so the XML read back is always the one
        ''' this call wrote. GetWebspacesList answers the text "True", not a Boolean.
        ''' </summary>
        Private Function Listing() As Xml.XmlDocument
            Dim sDir As String = ScmSite.TempDir()
            Assert.Equal("True", com.GetWebspacesList(sDir))
            Return ScmSite.Xml(Path.Combine(sDir, "folderInfo.xml"))
        End Function

        <Fact>
        Public Sub Initialised_GetWebspacesList_UploadFile()
            ' Folder names in the listing are full paths from the area's root. Here that is
            ' "/Accounts"; a subfolder reads "/Bank/Loans".
            Assert.Equal(CStr(fx.Folder), Listing().SelectSingleNode("/webspaces/webspace[@name='Acme Ltd']/folders/folder[@name='/Accounts']/@id").Value)
            Dim sFile As String = Path.Combine(ScmSite.TempDir(), "memo.txt")
            File.WriteAllText(sFile, "Board memo")
            Assert.Equal("True", com.UploadFile(sFile, fx.Folder, fx.Area, "Memo"))
            ' The upload is checked on the service side. The given title becomes obName ("Memo"),
            ' and the file's extension becomes FileLabel ("txt").
            Assert.Equal(1, fx.Service.GetWebSpaceFiles(fx.Wss(), fx.Area, fx.Folder).Tables(0).Select("obName = 'Memo' and FileLabel = 'txt'").Length)
        End Sub

        <Fact>
        Public Sub InitDownloadWithDownloadForm_ThenCommencingDownload_MirrorTheAreasIntoAFolderTree()
            Dim bPlan() As Byte = ScmSite.Bytes(200000, 7)
            ' The file is put straight into the service under Acme Ltd's Accounts folder, so the
            ' download has a 200000-byte file to fetch.
            fx.Service.AddUserFile(fx.Area, fx.Folder, "Plan", "bin", bPlan)
            Dim sDest As String = ScmSite.TempDir(), sShown As String = Nothing, bFirst() As Byte = Nothing
            ' InitDownload does not return while its DownloadForm is open, so this 50 ms Windows
            ' Forms timer, ticking on that form's message loop, drives the form. It stops on the
            ' first visible form so the steps run only once.
            Dim oTimer As New Timer With {.Interval = 50}
            AddHandler oTimer.Tick, Sub()
                                        For Each f As DownloadForm In Application.OpenForms.OfType(Of DownloadForm).Where(Function(x) x.Visible).ToArray()
                                            oTimer.Stop()
                                            f.Controls.Find("TextBoxDestinationpath", True)(0).Text = sDest
                                            CType(f.Controls.Find("ButtonCommence", True)(0), Button).PerformClick()
                                            sShown = f.Controls.Find("TextBoxDisplay", True)(0).Text
                                            ' Downloads land under the destination as area name,
                                            ' then folder path, then title plus label: "Acme
                                            ' Ltd/Accounts/Plan.bin".
                                            bFirst = File.ReadAllBytes(Path.Combine(sDest, "Acme Ltd", "Accounts", "Plan.bin"))
                                            ' A file added since is fetched by the next start; those already here are kept.
                                            fx.Service.AddUserFile(fx.Area, fx.Folder, "Later", "txt", ScmSite.Bytes(10))
                                            File.WriteAllText(Path.Combine(sDest, "Acme Ltd", "Accounts", "Plan.bin"), "kept")
                                            com.CommencingDownload(sDest, "", "", "")
                                            ' Closing the form lets InitDownload return, so the
                                            ' assertions below see sShown and bFirst.
                                            f.Close()
                                        Next
                                    End Sub
            ' The Using block disposes the timer and the ConfigAside object even when an assertion
            ' fails.
            Using oAside = ScmSite.ConfigAside(), oTicks As Timer = oTimer
                oTimer.Start()
                com.InitDownload()
                Assert.Equal(bPlan, bFirst)
                Assert.Contains("Processing..., WebSpace: Acme Ltd, FolderPath: /Accounts, Filename: Plan.bin", sShown)
                ' Later.txt was added after the first download, and the direct CommencingDownload
                ' call fetched it. Plan.bin still reads "kept", so a file already at the
                ' destination is not written again.
                Assert.Equal(ScmSite.Bytes(10), File.ReadAllBytes(Path.Combine(sDest, "Acme Ltd", "Accounts", "Later.txt")))
                Assert.Equal("kept", File.ReadAllText(Path.Combine(sDest, "Acme Ltd", "Accounts", "Plan.bin")))
            End Using
        End Sub

        <Fact>
        Public Sub CreateNewWebspace_CreateNewFolder_CreateCategory_CreateUser()
            Assert.Equal("", com.CreateNewWebspace("Cole Ltd", "cy@example.com", "Cy", "Cole", "cyc", "pw"))
            ' The new area's id is found only through a fresh listing, by the webspace's name.
            Dim sArea As String = Listing().SelectSingleNode("/webspaces/webspace[@name='Cole Ltd']/@id").Value
            ' A parent id of 0 makes a top-level folder ("/Bank"). CreateCategory under sBank then
            ' makes "/Bank/Loans". Both answer the new folder's id as text.
            Dim sBank As String = com.CreateNewFolder(sArea, "Bank", "", 0)
            Dim sLoans As String = com.CreateCategory(sArea, "Loans", "", sBank)
            Assert.Equal("", com.CreateUser(sArea, "dee@example.com", "Dee", "Dunn", "deed", "pw"))
            Dim oArea = Listing().SelectSingleNode("/webspaces/webspace[@name='Cole Ltd']/folders")
            Assert.Equal({sBank, sLoans}, {oArea.SelectSingleNode("folder[@name='/Bank']/@id").Value, oArea.SelectSingleNode("folder[@name='/Bank/Loans']/@id").Value})
            ' Two users: the one made with the webspace (cyc) and Dee.
            Assert.Equal(2, fx.Service.GetAreaUsers(fx.Wss(), sArea).Tables(0).Rows.Count)
        End Sub

        <Fact>
        Public Sub GetVersion_AssignFolderPermission_Dispose()
            ' The expected version is the major.minor of this test assembly, e.g. "1.0".
            Assert.Equal(String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor), com.GetVersion())
            Assert.True(com.AssignFolderPermission("ann@example.com", fx.Area, inCategoryId:=fx.Folder))
            com.Dispose()
            ' After Dispose the next call builds the client again from the stored site and login.
            Assert.Equal("True", com.GetWebspacesList(ScmSite.TempDir()))
            ' So it does for a site given without its scheme.
            Dim oBare As New COMClass()
            Assert.Equal("", oBare.Initialised(fx.Server.SiteUrl.Substring("http://".Length), "admin", "secret"))
            oBare.Dispose()
            Assert.Equal("", oBare.CreateNewWebspace("Dale Ltd", "dale@example.com", "Dale", "Dunn", "daled", "pw"))
            Assert.NotNull(Listing().SelectSingleNode("/webspaces/webspace[@name='Dale Ltd']"))
        End Sub
    End Class
End Namespace
