Imports System.IO
Imports Xunit

Namespace DM
    <CollectionDefinition("VALNEVIK DM")>
    Public Class DmCollection
        Implements ICollectionFixture(Of DmSetup)
    End Class

    <Collection("VALNEVIK DM")>
    Public Class DmTests
        Private ReadOnly _oDm As DmSetup
        Private Const NOT_INSTALLED As String = "VALNEVIK AE configuration path not found, please check if VALNEVIK AE is installed on this machine"

        Public Sub New(oDm As DmSetup)
            _oDm = oDm
            _oDm.Settings("Year", "jsmith", "secret")
        End Sub

        ''' <summary>
        ''' Go on client A001 reads its contact from DM and lists the documents its author's groups may
        ''' read, filed in the last 14 days and not binned, under the default view (year, work type, cabinet).
        ''' </summary>
        <Theory>
        <InlineData("Year", "Alder,Mr Tom (A001)[2024[Tax return.txt]; 2025[Engagement letter.txt]]")>
        <InlineData("Work Type", "Alder,Mr Tom (A001)[Audit[Engagement letter.txt]; Tax Return[Tax return.txt]]")>
        <InlineData("Filing Cabinet", "Alder,Mr Tom (A001)[Correspondence[Engagement letter.txt]; Partners; Tax[Tax return.txt]]")>
        Public Sub BrowsesTheClientsDocumentsByYearWorkTypeOrCabinet(sView As String, sTree As String)
            _oDm.Settings(sView, "jsmith", "secret")
            Assert.Equal(sTree, _oDm.Run(Of CloudFilerRun)(Function(r)
                r.Open(_oDm.Root)
                Return r.Browse("A001") & String.Join("|", r.Seen)
            End Function))
        End Sub

        ''' <summary>
        ''' The start checks the saved DM login (CTI_Login, or the login token for a user known by name
        ''' only) and its permission (DM_pCheckTaskPermission, else CS_CheckPermission), takes the author
        ''' from the DM client's saved login, the client code from the client list and the file store
        ''' from DM's Configuration.
        ''' </summary>
        <Theory>
        <InlineData("jsmith", "secret", "1")>
        <InlineData("mdot", "", "3")>
        Public Sub StartChecksTheDmLoginAndReadsClientAndFileStore(sUser As String, sPassword As String, sEmployee As String)
            _oDm.Settings("Year", sUser, sPassword)
            Assert.Equal("employee " & sEmployee & ", access True, author 1, client A001, store " & Path.Combine(_oDm.Root, "dmfs") & " Local 127.0.0.1:5001",
                         _oDm.Run(Of CloudFilerRun)(Function(r)
                r.Open(_oDm.Root)
                r.Browse("A001")
                Return String.Format("employee {0}, access {1}, author {2}, client {3}, store {4} {5} {6}:{7}{8}", r.Friend_("_DM_AUTHORITYID"), r.Friend_("sCurrentUserHaveAccess"),
                                     r.Friend_("_DM_AUTHORID"), r.Member("sDMRootNode"), r.Friend_("_DM_FILESTORE"), r.Friend_("_DM_FILESTORE_MODE"),
                                     r.Friend_("_DM_FILESTORE_SERVER"), r.Friend_("_DM_FILESTORE_PORT"), String.Join("|", r.Seen))
            End Function))
        End Sub

        ''' <summary>A click on a DM document previews the file its version names under the file store.</summary>
        <Fact>
        Public Sub PreviewsTheDocumentFromItsFilePath()
            Assert.Equal("Alder and Sons: engagement", _oDm.Run(Of CloudFilerRun)(Function(r)
                r.Open(_oDm.Root)
                r.Browse("A001")
                Return r.Preview("Engagement letter.txt")
            End Function))
        End Sub

        ''' <summary>User Settings validates the DM login against DM, then saves it to the settings database.</summary>
        <Fact>
        Public Sub UserSettingsValidatesTheDmLoginThenSavesIt()
            _oDm.Settings("Year", "", "")
            Assert.Equal("User have sufficient right in DM, OK", _oDm.Run(Of CloudFilerRun)(Function(r)
                r.Open(_oDm.Root)
                Return r.UserSettings("jsmith", "secret")
            End Function))
            Dim oConn As New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(_oDm.Root, "cpconfig.mdb"))
            oConn.Open()
            Dim oRead As JetOleDb.OleDbDataReader = New JetOleDb.OleDbCommand("SELECT [SecUser], [SecPass] FROM [syssec] WHERE [SecUser] <> ''", oConn).ExecuteReader()
            Assert.True(oRead.Read())
            Assert.Equal("jsmith &#115;&#101;&#99;&#114;&#101;&#116;", oRead("SecUser") & " " & oRead("SecPass"))
            oConn.Close()
        End Sub

        ''' <summary>
        ''' A login DM refuses (no such password, no login token; a wrong password, whatever the user's
        ''' token) and a user without the permission are both turned away, and the dialog stays open.
        ''' </summary>
        <Theory>
        <InlineData("bjones", "wrong", "-1")>
        <InlineData("jsmith", "wrong", "-1")>
        <InlineData("bjones", "letmein", "2")>
        Public Sub UserSettingsRefusesALoginDmRefusesAndAUserWithoutPermission(sUser As String, sPassword As String, sEmployee As String)
            Assert.Equal("User do not have sufficient right in DM, None, employee " & sEmployee, _oDm.Run(Of CloudFilerRun)(Function(r)
                r.Open(_oDm.Root)
                Return r.UserSettings(sUser, sPassword) & ", employee " & r.Friend_("_DM_AUTHORITYID")
            End Function))
        End Sub

        ''' <summary>Cloud Filer Admin checks the DM deployment at start, and the file store opens when VALNEVIK_DM is chosen.</summary>
        <Fact>
        Public Sub AdminChecksDmAtStartAndOnChoosingIt()
            Dim sConn As String = "Data Source=127.0.0.1," & _oDm.Server.Port & ";Database=VPMSER;User ID=sa;Password=sa"
            Assert.Equal({"VALNEVIK_DM, file store True, " & sConn & ", ", "Directory Structure, file store False, DSN setup is optional for this module, " & sConn & ", ",
                          "VALNEVIK_DM, file store True, DSN setup is not required for this module, " & sConn & ", "},
                         _oDm.Run(Of AdminRun)(Function(r) String.Join(vbLf, r.Open(_oDm.Root), r.Choose("Directory Structure"), r.Choose("VALNEVIK_DM"))).Split(vbLf))
        End Sub

        ''' <summary>Without DeployFolder CloudFiler starts read-only with no DM documents and Validate says DM is not installed; Admin's start says so.</summary>
        <Fact>
        Public Sub WithoutDeployFolderDmIsReportedNotInstalled()
            _oDm.SetRegistry(False)
            _oDm.Settings("Year", "", "")
            Try
                Assert.Equal("|Current user does not have sufficient access right on Document Manager to use this feature|" & NOT_INSTALLED, _oDm.Run(Of CloudFilerRun)(Function(r)
                    r.Open(_oDm.Root)
                    Return r.Browse("A001") & "|" & String.Join("|", r.Seen) & "|" & r.UserSettings("jsmith", "secret")
                End Function))
                Assert.Equal("VALNEVIK_DM, file store False, , Load - Error: " & NOT_INSTALLED, _oDm.Run(Of AdminRun)(Function(r) r.Open(_oDm.Root)))
            Finally
                _oDm.SetRegistry(True)
            End Try
        End Sub

        ''' <summary>The date filter: the picked date replaces the last 14 days, so a document filed 400 days ago joins the grid.</summary>
        <Fact>
        Public Sub DateFilterListsTheDocumentsFromThePickedDate()
            Try
                Assert.Equal("Alder,Mr Tom (A001)[2024[Tax return.txt; Old notes.txt]; 2025[Engagement letter.txt]]", _oDm.Run(Of CloudFilerRun)(Function(r)
                    r.Open(_oDm.Root)
                    r.Browse("A001")
                    Return r.Filter(Today.AddDays(-500))
                End Function))
            Finally
                Dim oConn As New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(_oDm.Root, "cpconfig.mdb"))
                oConn.Open()
                Call New JetOleDb.OleDbCommand("DELETE FROM [usertb] WHERE [OptionHeader]='UserDateFilter'", oConn).ExecuteNonQuery()
                oConn.Close()
            End Try
        End Sub
    End Class
End Namespace
