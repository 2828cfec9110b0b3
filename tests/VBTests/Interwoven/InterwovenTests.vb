Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace Interwoven
    ''' <summary>
    ''' A WorkSite server "ws1" in the IManage stand-in's folder store (IMANAGE_ROOT): user jdoe with
    ''' password secret, database Firm with the client folders Brown and Smith, documents profiled on
    ''' Custom1. Each program runs in a domain of its own, which keeps its globals and message boxes
    ''' apart from other tests.
    ''' </summary>
    Public Class InterwovenTests
        Implements IDisposable
        Friend Const ALL As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
        Private ReadOnly _sRoot As String = Path.Combine(Path.GetTempPath(), "imanage-" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            For Each sDoc As String In {"Brown/Letter.docx=Cloud", "Brown/Draft.docx=Draft", "Smith/Will.docx=Cloud"}
                Dim sFile As String = Path.Combine(_sRoot, "ws1", "Firm", sDoc.Split("="c)(0))
                Directory.CreateDirectory(Path.GetDirectoryName(sFile))
                File.WriteAllText(sFile, "")
                File.WriteAllText(sFile & ".profile", "imProfileCustom1=" & sDoc.Split("="c)(1))
            Next
            File.WriteAllText(Path.Combine(_sRoot, "ws1", "users.txt"), "jdoe" & vbTab & "secret")
            Environment.SetEnvironmentVariable("IMANAGE_ROOT", _sRoot)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Environment.SetEnvironmentVariable("IMANAGE_ROOT", Nothing)
            Directory.Delete(_sRoot, True)
        End Sub

        Private Shared Function InDomain(Of T)(oCall As Func(Of ProgramRun, T)) As T
            Dim oDomain As AppDomain = AppDomain.CreateDomain("Interwoven", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory})
            Try
                Return oCall(CType(oDomain.CreateInstanceAndUnwrap(GetType(ProgramRun).Assembly.FullName, GetType(ProgramRun).FullName), ProgramRun))
            Finally
                AppDomain.Unload(oDomain)
            End Try
        End Function

        ''' <summary>
        ''' The Admin's Interwoven group enabled and Validate pressed with the login typed in: a good
        ''' login is validated, a wrong password is not.
        ''' </summary>
        <Theory>
        <InlineData("secret", "Credential validated...")>
        <InlineData("wrong", "Cannot validate the credential provided, please revise and try again.")>
        Public Sub AdminValidatesTheInterwovenLogin(sPassword As String, sMessage As String)
            Assert.Equal({sMessage}, InDomain(Function(r) r.Validate("ws1", "Firm", "jdoe", sPassword)))
        End Sub

        ''' <summary>
        ''' CloudFiler reads the Interwoven settings from config.ini and the settings database (laid
        ''' out as the Admin saves them), and the client's document view shows the profile search's
        ''' documents filed in the client's folder. Its own domain keeps the program's globals apart.
        ''' </summary>
        <Fact>
        Public Sub CloudFilerListsTheClientsIManageDocuments()
            File.WriteAllText(Path.Combine(_sRoot, "config.ini"), "[General]" & vbCrLf & "systemsettings=" & _sRoot & vbCrLf)
            Dim sMdb As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(_sRoot, "cpconfig.mdb")
            Call New ADOX.CatalogClass().Create(sMdb)
            Dim oConn As New JetOleDb.OleDbConnection(sMdb)
            oConn.Open()
            For Each sTable As String In {"sysHeader ([ID] COUNTER, [value]", "sysValue ([ID] COUNTER, [headerId] int, [value]", "syssec ([ID] COUNTER, [SecUser] TEXT(255), [SecPass] TEXT(255), [WinUser]"}
                Call New JetOleDb.OleDbCommand("CREATE TABLE " & sTable & " TEXT(255))", oConn).ExecuteNonQuery()
            Next
            Dim sPassword As String = String.Concat("secret".Select(Function(c) "&#" & AscW(c) & ";"))
            Dim sSettings() As String = {"integrations", "Interwoven", "filesiteenable", "True", "filesiteserver", "ws1", "filesitedatabase", "Firm",
                                         "filesitelogin", "jdoe", "filesitepassword", sPassword, "filesitecustom1", "Cloud"}
            CloudFilerApp.WriteSettings(oConn, sSettings)
            oConn.Close()

            Assert.Equal("Brown: Letter.docx", InDomain(Function(r) r.ListClient(_sRoot, "Brown")))
        End Sub
    End Class

    ''' <summary>The programs' own code, run in the test's domain; message boxes are answered OK.</summary>
    Public Class ProgramRun
        Inherits MarshalByRefObject

        ''' <summary>Fills the Admin's Interwoven group, presses Validate and returns the messages shown.</summary>
        Public Function Validate(sServer As String, sDMS As String, sLogin As String, sPassword As String) As String()
            Using oForm As New CloudFilerAdmin.Form1, oDialogs As New Admin.Dialogs
                oForm.CheckBoxInterwoven.Checked = True
                oForm.TextBoxFileSiteServer.Text = sServer
                oForm.TextBoxFileSiteDMS.Text = sDMS
                oForm.TextBoxFileSiteLogin.Text = sLogin
                oForm.TextBoxFileSitePassword.Text = sPassword
                Admin.Run(oForm, "ButtonTestLogin_Click", Nothing, EventArgs.Empty)
                Return oDialogs.Seen.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Starts CloudFiler's main form behind the licence check (InitiateForm with config.ini in
        ''' sConfig), picks the client and returns the document tree as "node: children".
        ''' </summary>
        Public Function ListClient(sConfig As String, sClient As String) As String
            Dim tForm As Type = GetType(Global.CloudFiler.MainForm)
            tForm.Assembly.GetType("CloudFiler.FriendModule").GetField("_sConfigDefaultPath", InterwovenTests.ALL).SetValue(Nothing, sConfig)
            Using oForm As New Global.CloudFiler.MainForm With {.sConfigPath = sConfig}
                Using New Admin.Dialogs
                    tForm.GetMethod("InitiateForm", InterwovenTests.ALL).Invoke(oForm, Nothing)
                    tForm.GetMethod("DisplaySelectedClientDocument", InterwovenTests.ALL).Invoke(oForm, New Object() {sClient})
                End Using
                Dim oTree As TreeView = CType(tForm.GetProperty("DocumentDataTreeView", InterwovenTests.ALL).GetValue(oForm), TreeView)
                Return String.Join("; ", oTree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & ": " & String.Join(", ", n.Nodes.Cast(Of TreeNode).Select(Function(c) c.Text))))
            End Using
        End Function
    End Class
End Namespace
