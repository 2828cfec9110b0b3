Imports System.IO
Imports System.Reflection
Imports Obdeno.SCMClient.Data
Imports Obdeno.SCMClient.Data.SCMService
Imports SCMLib
Imports Xunit

Namespace SCM
    ''' <summary>The rules the SCM jobs rest on: the login, folder names, resumed uploads, and the download's hash check.</summary>
    <Collection("SCM stand-in")>
    Public Class ScmRules
        ''' <summary>
        ''' The site fixture is shared by every test in the collection.
        ''' </summary>
        Private ReadOnly fx As ScmSite
        ''' <summary>
        ''' 48 KiB, the same value put into the client's _chunkSize below. Sizes are multiples of it
        ''' plus a remainder, so the last chunk is partial.
        ''' </summary>
        Private Const Chunk As Integer = 48 * 1024
        Sub New(fx As ScmSite)
            Me.fx = fx
        End Sub

        <Fact>
        Public Sub AWrongPassword_GetsNoSession_SoNoListingIsWritten()
            Dim c As SCMCCHClass = fx.Client("wrong")
            Assert.True(String.IsNullOrEmpty(ScmSite.Session(c)))
            Dim sDir As String = ScmSite.TempDir()
            ' With no session the listing fails, and folderInfo.xml is never written.
            Assert.False(c.RetrieveWebSpaces(sDir))
            Assert.False(File.Exists(Path.Combine(sDir, "folderInfo.xml")))
            Dim com As New COMClass()
            com.Initialised(fx.Server.SiteUrl, "admin", "wrong")
            ' A download stops with an error after three refreshes, well within a minute.
            Dim oDownload As Task(Of String) = Task.Run(Function() com.CommencingDownload(sDir, "", "", ""))
            ' Wait returns False on timeout, so a hang fails the assert instead of blocking.
            Assert.True(oDownload.Wait(60000))
            Assert.Equal("Web space listing could not be retrieved", oDownload.Result)
            Assert.Equal("False", com.GetWebspacesList(sDir))
        End Sub

        <Fact>
        Public Sub AFolderNameTheServiceDoesNotKnow_HasNoId_AndAnUnknownFolderTakesNoUpload()
            Dim c As SCMCCHClass = fx.Client()
            ' No listing loaded yet: the lookup fails inside and answers "not found".
            Assert.Equal("", c.GetFolderIdFromName(fx.Area, "Accounts"))
            c.RetrieveWebSpaces(ScmSite.TempDir())
            Assert.Equal("", c.GetFolderIdFromName(fx.Area, "Nowhere"))
            Dim sFile As String = Path.Combine(ScmSite.TempDir(), "stray.txt")
            File.WriteAllText(sFile, "stray")
            ' 999999 is not a folder in the listing, so the upload is refused.
            Assert.False(c.UploadFile(sFile, 999999, fx.Area, "Stray"))
        End Sub

        <Fact>
        Public Sub AnUploadInterruptedAfterThreeChunks_ResumesAfterThem_UnlessTheServersCopyDiffers()
            ' 4 × 49152 + 1000 = 197608 bytes.
            Dim bData() As Byte = ScmSite.Bytes(4 * Chunk + 1000, 3)
            Dim sFile As String = Path.Combine(ScmSite.TempDir(), "big.bin")
            File.WriteAllBytes(sFile, bData)
            For Each bSame As Boolean In {True, False}
                ' What an earlier upload left on the server before its fourth chunk failed.
                Dim oWss As WebServiceSettings = fx.Wss()
                fx.Service.InitUpload(oWss, "big.bin", fx.Area, fx.Folder, "admin")
                ' Appends the first three chunks, 147456 bytes, taken either from the real data or
                ' from different bytes.
                fx.Service.AppendChunk(New AppendChunkRequest(oWss, "big.bin", If(bSame, bData, ScmSite.Bytes(3 * Chunk, 9)), 0, 3 * Chunk))
                Dim lBefore As Long = fx.Service.AppendedBytes
                Assert.True(fx.Client().UploadFile(sFile, fx.Folder, fx.Area, "Big " & bSame))
                ' When the bytes match, only 197608 − 147456 = 50152 bytes are new. When they
                ' differ, all 197608 bytes are sent again.
                Assert.Equal(If(bSame, bData.Length - 3 * Chunk, bData.Length), fx.Service.AppendedBytes - lBefore)
                Dim oRow As DataRow = fx.Service.GetWebSpaceFiles(oWss, fx.Area, fx.Folder).Tables(0).Select("obName = 'Big " & bSame & "'").Single()
                Dim sPath As String = fx.Service.InitDownload(oWss, oRow("ID"), fx.Area, 0, "", "admin").SelectSingleNode("Path").InnerText
                ' The server's copy hashes the same as the local file in both cases.
                Assert.Equal(SCMClientUtilities.GetFileHash(sFile, bData.Length), fx.Service.GetFileHash(oWss, sPath, True))
            Next
        End Sub

        <Fact>
        Public Sub ADownloadWhoseLocalCopyHashDiffers_IsNotWritten_AMatchingCopyIsResumed()
            Dim bData() As Byte = ScmSite.Bytes(4 * Chunk + 500, 5)
            Dim oSync As New SyncObject(SyncObject.SyncObjectType.Download) With {
                .FileID = fx.Service.AddUserFile(fx.Area, fx.Folder, "Ledger", "bin", bData), .WebSpaceID = fx.Area,
                .FilePath = "Acme Ltd/Accounts", .MasterFileName = "Ledger.bin"}
            Dim sDest As String = ScmSite.TempDir()
            Dim sLocal As String = Path.Combine(sDest, "Acme Ltd", "Accounts", "Ledger.bin")
            Directory.CreateDirectory(Path.GetDirectoryName(sLocal))
            Dim c As SCMCCHClass = fx.Client()
            ' DownloadFile writes under the static destination path, which is set here by
            ' reflection.
            GetType(SCMCCHClass).Assembly.GetType("SCMLib.SharedMod").GetField("_sDestinationPath", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, sDest)
            ' As CommencingDownload sets them for each file.
            For Each o In {({"_chunkSize", Chunk}), ({"_maxRetries", 3}), ({"_downloadBytes", CLng(bData.Length)}), ({"oDisplayForm", New DownloadForm()})}
                ScmSite.SetField(c, o(0), o(1))
            Next
            Dim fDownload As MethodInfo = GetType(SCMCCHClass).GetMethod("DownloadFile", BindingFlags.NonPublic Or BindingFlags.Instance)

            File.WriteAllBytes(sLocal, ScmSite.Bytes(3 * Chunk, 8))
            ' A local partial copy with different bytes fails the hash check and is left
            ' untouched.
            Assert.False(fDownload.Invoke(c, {oSync}))
            Assert.Equal(ScmSite.Bytes(3 * Chunk, 8), File.ReadAllBytes(sLocal))

            File.WriteAllBytes(sLocal, bData.Take(3 * Chunk).ToArray())
            ' A local copy holding the first three real chunks is resumed to the full file.
            Assert.True(fDownload.Invoke(c, {oSync}))
            Assert.Equal(bData, File.ReadAllBytes(sLocal))
        End Sub
    End Class
End Namespace
