Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace TopDocs
    ''' <summary>
    ''' The TopDocs button of a main window that starts behind the licence, with the settings database
    ''' naming the TopDocs portal stand-in on 127.0.0.1, whose clients.txt holds the client and
    ''' password the program sends, or another password. Each run has a domain of its own, so that
    ''' the program's native INI stand-in lies beside it.
    ''' </summary>
    Public Class TopDocsTests
        <Theory>
        <InlineData("API_PASSWORD_PLACEHOLDER", "Order Topdoc Document: Click OK button to order your Company Registration document|Continue? / Order Topdoc Document: Status: OK|JobId: 1|JobClientRef: Company Registration|Message: Order received for demouser / Open Browser: This will open your default browser, continue? / order kept: Answers")>
        <InlineData("another", "Order Topdoc Document: Click OK button to order your Company Registration document|Continue? / Order Topdoc Document: Status: Error|Message: Invalid client or password / order kept: none")>
        Public Sub OrderGoesToThePortalAndAWrongPasswordIsRefused(ByVal sPortalPassword As String, ByVal sExpected As String)
            ' The new domain shares this domain's base directory, so it finds the same assemblies.
            Dim oDomain As AppDomain = AppDomain.CreateDomain("TopDocs", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory})
            Try
                ' TopDocsRun derives from MarshalByRefObject, so Run executes inside the new
                ' domain through a proxy, and only its string result crosses back.
                Dim oRun As TopDocsRun = oDomain.CreateInstanceAndUnwrap(GetType(TopDocsRun).Assembly.FullName, GetType(TopDocsRun).FullName)
                Assert.Equal(sExpected, oRun.Run(sPortalPassword))
            Finally
                ' Unloading in Finally discards the domain's static state even when Run throws.
                AppDomain.Unload(oDomain)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Lays out the settings as Cloud Filer Admin does, lets the seat load as the splash does for a
    ''' licensed seat, shows the main window and clicks TopDocs; every message box is answered from
    ''' another thread (OK, but Cancel to the browser prompt) and told back with the order the portal kept.
    ''' </summary>
    Public Class TopDocsRun
        Inherits MarshalByRefObject

        Public Function Run(ByVal sPortalPassword As String) As String
            Dim sDir As String = Path.Combine(Path.GetTempPath(), "topdocs" & Guid.NewGuid().ToString("N")), sPortal As String = Path.Combine(sDir, "portal")
            Directory.CreateDirectory(sPortal)
            ' The portal accepts an order only when this password matches the one the program
            ' sends. The mismatching case gets "Invalid client or password".
            File.WriteAllText(Path.Combine(sPortal, "clients.txt"), "demouser " & sPortalPassword & vbLf)
            ' Port 0 lets the system pick a free loopback port. The probe is stopped straight away
            ' so the portal can bind that port.
            Dim oProbe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            oProbe.Start()
            Dim iPort As Integer = CType(oProbe.LocalEndpoint, Net.IPEndPoint).Port
            oProbe.Stop()
            Dim oPortal As Net.HttpListener = TopDocsPortal.Program.Start(sPortal, iPort)
            Dim oSeen As New List(Of String), bDone As Boolean
            ' Every 100 ms this thread records each visible MessageBoxForm as its title, a colon
            ' and its private msgbox_text, with CR removed and LF turned into "|". It answers
            ' "Open Browser" with Cancel and every other box with OK, setting DialogResult on the
            ' box's own thread through Invoke.
            Dim oAnswer As New Threading.Thread(Sub()
                                                    Do Until bDone
                                                        Threading.Thread.Sleep(100)
                                                        Try
                                                            ' ToArray takes a snapshot, because answering a box
                                                            ' closes it and changes OpenForms.
                                                            For Each oBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToArray()
                                                                oSeen.Add(oBox.Text & ": " & oBox.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oBox).ToString().Trim().Replace(vbCr, "").Replace(vbLf, "|"))
                                                                oBox.Invoke(Sub() oBox.DialogResult = If(oBox.Text = "Open Browser", DialogResult.Cancel, DialogResult.OK))
                                                            Next
                                                        Catch ex As InvalidOperationException
                                                        End Try
                                                    Loop
                                                End Sub)
            oAnswer.Start()
            Try
                Dim sDb As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(sDir, "cpconfig.mdb")
                Call New ADOX.CatalogClass().Create(sDb)
                Dim oDb As New JetOleDb.OleDbConnection(sDb)
                oDb.Open()
                ' COUNTER gives the sysHeader rows ids 1 and 2 in insert order, which is why the
                ' sysValue rows point at headerId 1 and 2. TopdocsURL becomes id 2, so its value
                ' is the portal address on iPort.
                For Each sSql As String In {"CREATE TABLE [sysHeader] ([ID] COUNTER, [value] TEXT(255))", "CREATE TABLE [sysValue] ([ID] COUNTER, [headerId] int, [value] TEXT(255))",
                                            "CREATE TABLE [syssec] ([ID] COUNTER, [SecUser] TEXT(255), [SecPass] TEXT(255), [WinUser] TEXT(255))", "CREATE TABLE [usertb] ([ID] COUNTER, [OptionHeader] TEXT(50), [OptionValue] TEXT(255), [WinUser] TEXT(100))",
                                            "INSERT INTO sysHeader ([value]) VALUES ('Integrations')", "INSERT INTO sysValue ([headerId], [value]) VALUES (1, 'Directory Structure')",
                                            "INSERT INTO sysHeader ([value]) VALUES ('TopdocsURL')", "INSERT INTO sysValue ([headerId], [value]) VALUES (2, 'http://127.0.0.1:" & iPort & "/appwebsite')"}
                    Call New JetOleDb.OleDbCommand(sSql, oDb).ExecuteNonQuery()
                Next
                oDb.Close()
                File.WriteAllText(Path.Combine(sDir, "config.ini"), "[General]" & vbCrLf & "systemsettings=" & sDir & vbCrLf)
                Dim oFriends As Type = GetType(Global.CloudFiler.MainForm).Assembly.GetType("CloudFiler.FriendModule")
                ' These FriendModule statics are set as the splash sets them; bApplicationCanLoad
                ' = True lets the main window start past the licence.
                For Each oSetting In {Tuple.Create("_sConfigDefaultPath", CObj(sDir)), Tuple.Create("sLaunchLogFilepath", CObj(sDir)), Tuple.Create("bApplicationCanLoad", CObj(True))}
                    oFriends.GetField(oSetting.Item1, BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, oSetting.Item2)
                Next
                Using oMain As New Global.CloudFiler.MainForm() With {.sConfigPath = sDir}
                    oMain.Show()
                    oSeen.Clear() ' what start-up itself shows is the start's tests' business
                    Dim oButton As Button = GetType(Global.CloudFiler.MainForm).GetProperty("ButtonTopDocs", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oMain)
                    ' OnClick runs the TopDocs handler on this thread, and it returns only after
                    ' the other thread has answered each box it showed.
                    GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oButton, {EventArgs.Empty})
                End Using
                ' The answering thread is stopped and joined before oSeen is read, so nothing is
                ' added while the result is built.
                bDone = True
                oAnswer.Join()
                ' The portal keeps the first order as 1.xml. Its root element name is recorded, or
                ' "none" when no order was kept.
                oSeen.Add("order kept: " & If(File.Exists(Path.Combine(sPortal, "1.xml")), Xml.Linq.XDocument.Load(Path.Combine(sPortal, "1.xml")).Root.Name.LocalName, "none"))
                Return String.Join(" / ", oSeen)
            Finally
                ' Setting bDone again here stops the answering thread even when an exception
                ' skipped the line above.
                bDone = True
                oPortal.Stop()
                Directory.Delete(sDir, True)
            End Try
        End Function
    End Class
End Namespace
