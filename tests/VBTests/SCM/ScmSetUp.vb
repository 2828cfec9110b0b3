Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports Obdeno.SCMClient.Data.SCMService
Imports SCMLib
Imports SCMServiceStandIn
Imports Xunit

Namespace SCM
    <CollectionDefinition("SCM stand-in")>
    Public Class ScmCollection
        Implements ICollectionFixture(Of ScmSite)
    End Class

    ''' <summary>
    ''' Starts the SCM service stand-in on 127.0.0.1 (its certificate in Mono's LocalMachine
    ''' TrustedPeople store, as the C# SCM tests do) with the area "Acme Ltd" and its folder
    ''' "Accounts"; stops it after the collection.
    ''' </summary>
    Public Class ScmSite
        Implements IDisposable
        Public ReadOnly Service As New ScmService("admin", "secret")
        Public ReadOnly Server As New ScmServer(Service)
        Public ReadOnly Area, Folder As Integer

        Sub New()
            ' The forms' handlers run on the test thread outside a message loop; a WinForms context
            ' installed there would hold Mono's WCF client calls until they time out.
            Windows.Forms.WindowsFormsSynchronizationContext.AutoInstall = False
            Server.Start(ScmServer.EnsureCertificate(Path.Combine(Path.GetTempPath(), "scmtest-cert")), ScmServer.FreePort(), ScmServer.FreePort())
            Area = Service.CreateSampleArea("Acme Ltd", "Accounts")
            Folder = Area + 1
        End Sub

        ''' <summary>SCMCCHClass logs in in its constructor, as both programs build it.</summary>
        Public Function Client(Optional sPassword As String = "secret") As SCMCCHClass
            Return New SCMCCHClass(Server.SiteUrl, "admin", sPassword)
        End Function

        ''' <summary>The session SCMCCHClass logged in with.</summary>
        Public Shared Function Session(oClient As SCMCCHClass) As String
            Return CType(Field(oClient, "oWebServiceSettings"), WebServiceSettings).SessionID
        End Function

        ''' <summary>A session of its own, for what the site's pages or an earlier client would have done.</summary>
        Public Function Wss() As WebServiceSettings
            Dim o As New WebServiceSettings With {.ClientVersion = 30, .SiteURL = Server.SiteUrl}
            o.SessionID = Service.Login(o, "admin", "secret").SelectSingleNode("Login").InnerText
            Return o
        End Function

        ''' <summary>Where RetrieveWebSpaces writes folderInfo.xml (the loading program's data folder).</summary>
        Public Shared ReadOnly Property FolderInfo As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "MELRILIX", Trim(Split(My.Application.Info.ProductName, "V")(0)), "folderInfo.xml")
            End Get
        End Property

        ''' <summary>The folderInfo.xml there kept aside while a test writes its own, then put back.</summary>
        Public Shared Function ConfigAside() As IDisposable
            Dim bKept() As Byte = If(File.Exists(FolderInfo), File.ReadAllBytes(FolderInfo), Nothing)
            Return New CloudFilerApp.Undo(Sub()
                                              File.Delete(FolderInfo)
                                              If bKept IsNot Nothing Then File.WriteAllBytes(FolderInfo, bKept)
                                          End Sub)
        End Function

        Public Shared Function Field(o As Object, sName As String) As Object
            Return o.GetType().GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
        End Function

        Public Shared Sub SetField(o As Object, sName As String, oValue As Object)
            o.GetType().GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(o, oValue)
        End Sub

        Public Shared Function Xml(sFile As String) As XmlDocument
            Dim d As New XmlDocument()
            d.Load(sFile)
            Return d
        End Function

        Public Shared Function TempDir() As String
            Dim s As String = Path.Combine(Path.GetTempPath(), "scm9-" & Guid.NewGuid().ToString("N").Substring(0, 8))
            Directory.CreateDirectory(s)
            Return s
        End Function

        Public Shared Function Bytes(iCount As Integer, Optional iSeed As Integer = 0) As Byte()
            Return Enumerable.Range(0, iCount).Select(Function(i) CByte((i + iSeed) Mod 251)).ToArray()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Stop()
            Windows.Forms.WindowsFormsSynchronizationContext.AutoInstall = True
        End Sub
    End Class
End Namespace
