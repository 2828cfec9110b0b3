Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

Namespace DM
    ''' <summary>
    ''' VALNEVIK DM laid out as its installer does: HKLM SOFTWARE\VALNEVIK\Central DeployFolder (Mono's
    ''' registry), lookup.xml there pointing at the SQL Server stand-in on 127.0.0.1 with the sample DM
    ''' database (stubs/SqlServer/dm.sql) and its file store, the DM client's saved login (HKCU
    ''' CentralConnection\Login User jsmith); the client-list DSN DMClients (stubs/odbc), and CloudFiler's
    ''' config.ini and settings database (as Cloud Filer Admin saves them) with VALNEVIK_DM.
    ''' </summary>
    Public Class DmSetup
        Implements IDisposable
        ''' <summary>
        ''' Registry subkeys that SetRegistry writes and Dispose deletes whole: the machine key
        ''' holds DeployFolder, the user key holds the saved login's User value.
        ''' </summary>
        Public Const CENTRAL As String = "SOFTWARE\VALNEVIK\Central", LOGIN As String = "SOFTWARE\VB and VBA Program Settings\CentralConnection\Login"
        ''' <summary>
        ''' Each instance gets its own temp folder named with a hyphen-free GUID, so parallel or
        ''' repeated setups share no files; Dispose deletes it recursively.
        ''' </summary>
        Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "dm-" & Guid.NewGuid().ToString("N"))
        Public ReadOnly Server As SqlServerStandIn.TdsServer
        ''' <summary>
        ''' Five levels up from the test binaries' folder; the seed script and the DSN script are
        ''' found relative to this path.
        ''' </summary>
        Private ReadOnly _sRepo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))

        ''' <summary>
        ''' Order matters: the server must be started before its Port can be put in the connection
        ''' string, and that one string is used both for the file-store update and for lookup.xml.
        ''' </summary>
        Public Sub New()
            Dim sFs As String = Path.Combine(Root, "dmfs", "A001")
            Directory.CreateDirectory(sFs)
            Directory.CreateDirectory(Path.Combine(Root, "deploy"))
            For Each sName As String In {"engagement", "return"}
                ' Each text file holds a fixed prefix plus its own name, so a preview shows which
                ' file was opened.
                File.WriteAllText(Path.Combine(sFs, sName & ".txt"), "Alder and Sons: " & sName)
            Next
            Server = New SqlServerStandIn.TdsServer(Path.Combine(Root, "vpmser.db"))
            Server.Seed(Path.Combine(_sRepo, "stubs", "SqlServer", "dm.sql"))
            Server.Start()
            ' SqlClient takes the port after a comma in Data Source.
            Dim sConn As String = "Data Source=127.0.0.1," & Server.Port & ";Database=VPMSER;User ID=sa;Password=sa"
            ' The seeded DMFileStore row is pointed at dmfs under this Root, the folder holding
            ' the A001 files written above.
            Using oDb As New SqlClient.SqlConnection(sConn), oCmd As New SqlClient.SqlCommand("UPDATE Configuration SET KeyValue=@fs WHERE KeyName='DMFileStore'", oDb)
                oDb.Open()
                oCmd.Parameters.AddWithValue("@fs", Path.Combine(Root, "dmfs"))
                oCmd.ExecuteNonQuery()
            End Using
            ' lookup.xml goes into the deploy folder that the DeployFolder registry value names,
            ' with the connection string as an attribute value.
            File.WriteAllText(Path.Combine(Root, "deploy", "lookup.xml"), "<Params><ConnectionString String_Value=""" & sConn & """>VPMSER</ConnectionString></Params>")
            SetRegistry(True)
            ' The script gets the DSN name and a database path under Root; waiting keeps the DSN
            ' in place before the programs run, and the exit code is not checked.
            Using p As Process = Process.Start(New ProcessStartInfo("sh", String.Format("""{0}"" DMClients ""{1}""", Path.Combine(_sRepo, "stubs", "odbc", "setup-dsn.sh"), Path.Combine(Root, "clients.db"))) With {.UseShellExecute = False})
                p.WaitForExit()
            End Using
            ' systemsettings names Root, the folder where cpconfig.mdb is created below.
            File.WriteAllText(Path.Combine(Root, "config.ini"), "[General]" & vbCrLf & "systemsettings=" & Root & vbCrLf & "useclientlist=1" & vbCrLf)
            Dim sMdb As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Root, "cpconfig.mdb")
            ' ADOX creates an empty Jet database file; the tables are then made one by one on an
            ' open connection.
            Call New ADOX.CatalogClass().Create(sMdb)
            Dim oConn As New JetOleDb.OleDbConnection(sMdb)
            oConn.Open()
            For Each sSql As String In {"CREATE TABLE [sysHeader] ([ID] COUNTER, [value] TEXT(255))", "CREATE TABLE [sysValue] ([ID] COUNTER, [headerId] int, [value] TEXT(255))",
                                        "CREATE TABLE [syssec] ([ID] COUNTER, [SecUser] TEXT(255), [SecPass] TEXT(255), [WinUser] TEXT(255))",
                                        "CREATE TABLE [usertb] ([ID] COUNTER, [OptionHeader] TEXT(50), [OptionValue] TEXT(255), [WinUser] TEXT(100))",
                                        "CREATE TABLE [IntegrationsType] ([ID] COUNTER, [InterType] TEXT(255))"}
                Call New JetOleDb.OleDbCommand(sSql, oConn).ExecuteNonQuery()
            Next
            ' The five integration types are inserted in this order, each with a COUNTER id.
            For Each sType As String In {"Directory Structure", "VALNEVIK_DM", "Interwoven", "HandiSoft", "Topdocs"}
                Call New JetOleDb.OleDbCommand("INSERT INTO [IntegrationsType] ([InterType]) VALUES ('" & sType & "')", oConn).ExecuteNonQuery()
            Next
            ' Alternating header and value pairs; defaultintegrationview is the sixth header.
            Dim sSettings() As String = {"integrations", "VALNEVIK_DM", "dsn", "DMClients", "dsnlogin", "sa", "tableview", "ClientList", "clientlist", "ClientCode", "defaultintegrationview", "Year"}
            CloudFilerApp.WriteSettings(oConn, sSettings)
            oConn.Close()
            ' Sets the default view and the saved login through the same path the tests use to
            ' change them.
            Settings("Year", "jsmith", "secret")
        End Sub

        ''' <summary>The default integration view, and the DM login saved for this Windows user (syssec).</summary>
        Public Sub Settings(sView As String, sUser As String, sPassword As String)
            Dim oConn As New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Root, "cpconfig.mdb"))
            oConn.Open()
            ' Targets headerId 6, the sixth pair in the constructor's settings list; if no value
            ' row has that header, nothing changes and no error is raised.
            Dim oCmd As New JetOleDb.OleDbCommand("UPDATE [sysValue] SET [value]=? WHERE [headerId]=6", oConn)
            oCmd.Parameters.AddWithValue("?", sView)
            oCmd.ExecuteNonQuery()
            ' Every syssec row is deleted first, so each call leaves exactly one saved login
            ' rather than piling them up.
            Call New JetOleDb.OleDbCommand("DELETE FROM [syssec]", oConn).ExecuteNonQuery()
            ' Jet OLE DB parameters are positional: the "?" names are ignored and the AddWithValue
            ' order must match the column list.
            oCmd = New JetOleDb.OleDbCommand("INSERT INTO [syssec] ([SecUser], [SecPass], [WinUser]) VALUES (?, ?, ?)", oConn)
            oCmd.Parameters.AddWithValue("?", sUser)
            ' The password is stored as numeric character references, for example "ab" becomes
            ' "&#97;&#98;".
            oCmd.Parameters.AddWithValue("?", String.Concat(sPassword.Select(Function(c) "&#" & AscW(c) & ";")))
            ' The login is tied to the current Windows identity, so it applies to whoever runs the
            ' tests.
            oCmd.Parameters.AddWithValue("?", Security.Principal.WindowsIdentity.GetCurrent().Name)
            oCmd.ExecuteNonQuery()
            oConn.Close()
        End Sub

        ''' <summary>Installs (or, for the no-DeployFolder case, uninstalls) the registry values.</summary>
        Public Sub SetRegistry(bInstalled As Boolean)
            ' Each tuple is hive, subkey, value name and data.
            For Each oEntry In {Tuple.Create(Registry.LocalMachine, CENTRAL, "DeployFolder", Path.Combine(Root, "deploy")), Tuple.Create(Registry.CurrentUser, LOGIN, "User", "jsmith")}
                ' CreateSubKey opens the key if it exists, so uninstalling removes only the value
                ' and leaves the key in place.
                Using oKey As RegistryKey = oEntry.Item1.CreateSubKey(oEntry.Item2)
                    ' Passing False makes DeleteValue quiet when the value is already absent.
                    If bInstalled Then oKey.SetValue(oEntry.Item3, oEntry.Item4) Else oKey.DeleteValue(oEntry.Item3, False)
                    oKey.Flush()
                End Using
            Next
        End Sub

        ''' <summary>A run of the programs in a domain of its own, whose globals start afresh.</summary>
        Public Function Run(Of T As MarshalByRefObject)(oTest As Func(Of T, String)) As String
            ' The new domain reuses this domain's setup information, so it finds the same
            ' assemblies and configuration while the programs' shared fields start fresh.
            Dim oDomain As AppDomain = AppDomain.CreateDomain("DM", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                ' T is created inside the new domain and handed back as a cross-domain proxy;
                ' oTest drives it through that proxy.
                Return oTest(CType(oDomain.CreateInstanceAndUnwrap(GetType(T).Assembly.FullName, GetType(T).FullName), T))
            Finally
                ' Unloading in Finally discards the domain and its globals even when the test
                ' throws.
                AppDomain.Unload(oDomain)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Passing False makes a missing tree no error, so Dispose works after a partial setup.
            Registry.LocalMachine.DeleteSubKeyTree(CENTRAL, False)
            Registry.CurrentUser.DeleteSubKeyTree(LOGIN, False)
            Server.Stop()
            ' Removes the DMClients DSN entry and waits for it to finish.
            Process.Start(New ProcessStartInfo("odbcinst", "-u -s -l -n DMClients") With {.UseShellExecute = False}).WaitForExit()
            ' Root goes last, after the server that uses the database file inside it has stopped.
            Directory.Delete(Root, True)
        End Sub
    End Class

    ''' <summary>A program in its own domain; its message boxes are answered OK and their texts kept.</summary>
    Public Class ProgramRun
        Inherits MarshalByRefObject
        ''' <summary>
        ''' Reaches private and shared members as well as public and instance ones.
        ''' </summary>
        Public Const ALL As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
        Public ReadOnly Seen As New List(Of String)

        Public Sub New()
            ' The thread polls every 100 ms for visible forms whose type name is MessageBoxForm
            ' and reads each box's text from its private field msgbox_text.
            Dim oAnswer As New Threading.Thread(Sub()
                Do
                    Threading.Thread.Sleep(100)
                    Try
                        ' ToArray takes a snapshot; an InvalidOperationException from a changing
                        ' form list or a box without a handle is swallowed and the next poll tries
                        ' again.
                        For Each oBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToArray()
                            Seen.Add(oBox.GetType().GetField("msgbox_text", ALL).GetValue(oBox).ToString())
                            ' Setting DialogResult on the box's own thread closes the modal box as
                            ' if OK were pressed.
                            oBox.Invoke(Sub() oBox.DialogResult = DialogResult.OK)
                        Next
                    Catch ex As InvalidOperationException
                    End Try
                Loop
            End Sub) With {.IsBackground = True}
            oAnswer.Start()
        End Sub

        ''' <summary>A field or property of o (of the type o, for statics).</summary>
        Public Shared Function Value(o As Object, sName As String) As Object
            ' Passing a Type reads shared members; any other object reads its instance members.
            Dim t As Type = If(TypeOf o Is Type, CType(o, Type), o.GetType())
            Dim oField As FieldInfo = t.GetField(sName, ALL)
            Dim oOf As Object = If(TypeOf o Is Type, Nothing, o)
            ' A field is tried first, then a property; when neither exists, GetProperty returns
            ' Nothing and the call throws NullReferenceException.
            Return If(oField IsNot Nothing, oField.GetValue(oOf), t.GetProperty(sName, ALL).GetValue(oOf))
        End Function
    End Class

    ''' <summary>
    ''' CloudFiler's main window as the splash screen leaves it for a licensed seat (the licence check
    ''' itself stays in force and is not run).
    ''' </summary>
    Public Class CloudFilerRun
        Inherits ProgramRun
        Private ReadOnly _tFriends As Type = GetType(Global.CloudFiler.MainForm).Assembly.GetType("CloudFiler.FriendModule")
        Private _oForm As Global.CloudFiler.MainForm

        Public Function Friend_(sName As String) As Object
            Return Value(_tFriends, sName)
        End Function

        Public Function Member(sName As String) As Object
            Return Value(_oForm, sName)
        End Function

        ''' <summary>Shows the main window (its Load runs InitiateForm) with the settings in sSettings.</summary>
        Public Sub Open(sSettings As String)
            ' Both the default configuration path and the launch log path point at sSettings.
            For Each sName As String In {"_sConfigDefaultPath", "sLaunchLogFilepath"}
                _tFriends.GetField(sName, ALL).SetValue(Nothing, sSettings)
            Next
            _tFriends.GetField("bApplicationCanLoad", ALL).SetValue(Nothing, True)
            ' Started without arguments (a test host's own would count as CloudFiler's).
            Dim oApp As Object = _tFriends.Assembly.GetType("CloudFiler.My.MyProject").GetProperty("Application", ALL).GetValue(Nothing)
            GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", ALL).SetValue(oApp, New ObjectModel.ReadOnlyCollection(Of String)({}))
            ' sConfigPath is set before Show because Load runs InitiateForm, which reads the
            ' settings.
            _oForm = New Global.CloudFiler.MainForm With {.sConfigPath = sSettings}
            _oForm.Show()
            ' DoEvents lets pending messages run, so Load and first painting finish before Open
            ' returns.
            Application.DoEvents()
        End Sub

        ''' <summary>Picks the client and presses Go; the document tree as "node[children]".</summary>
        Public Function Browse(sClient As String) As String
            ' SelectedItem only changes if sClient matches an item in the list.
            CType(Member("ComboBoxClientList"), ComboBox).SelectedItem = sClient
            CType(Member("ButtonGO"), Button).PerformClick()
            Return Tree(CType(Member("DocumentDataTreeView"), TreeView).Nodes)
        End Function

        Private Function Tree(oNodes As TreeNodeCollection) As String
            ' Recursive: a root with two children, the second having one child, gives "root[a;
            ' b[c]]"; siblings are joined with "; ".
            Return String.Join("; ", oNodes.Cast(Of TreeNode).Select(Function(n) n.Text & If(n.Nodes.Count > 0, "[" & Tree(n.Nodes) & "]", "")))
        End Function

        ''' <summary>The date filter button, with dFrom picked in its dialog; the document tree after.</summary>
        Public Function Filter(dFrom As Date) As String
            ' A WinForms timer ticks on this thread, so it still fires inside the filter dialog's
            ' modal loop that PerformClick on Button3 starts; the tick stops the timer, sets the
            ' first DateTimePicker and presses the dialog's accept button.
            Dim oTimer As New Timer With {.Interval = 100}
            AddHandler oTimer.Tick, Sub()
                                        For Each f As Global.CloudFiler.FilterForm In Application.OpenForms.OfType(Of Global.CloudFiler.FilterForm).Where(Function(x) x.Visible).ToArray()
                                            oTimer.Stop()
                                            f.Controls.OfType(Of DateTimePicker).First().Value = dFrom
                                            CType(f.AcceptButton, Button).PerformClick()
                                        Next
                                    End Sub
            oTimer.Start()
            CType(Member("Button3"), Button).PerformClick()
            ' Disposed only after the click returns, so if no dialog ever appears the timer keeps
            ' ticking until here.
            oTimer.Dispose()
            Return Tree(CType(Member("DocumentDataTreeView"), TreeView).Nodes)
        End Function

        ''' <summary>A left click on the document named sNode (under a view branch): the preview's text.</summary>
        Public Function Preview(sNode As String) As String
            Dim oTree As TreeView = CType(Member("DocumentDataTreeView"), TreeView)
            ' Documents sit two levels down, under the view branches of the first root; First
            ' throws if no document's text equals sNode.
            Dim oNode As TreeNode = oTree.Nodes(0).Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).First(Function(n) n.Text = sNode)
            ' The private click handler is called directly with a single left-button click at 0,0,
            ' as the tree would raise it.
            GetType(Global.CloudFiler.MainForm).GetMethod("DocumentDataTreeView_NodeMouseClick", ALL).Invoke(_oForm, {oTree, New TreeNodeMouseClickEventArgs(oNode, MouseButtons.Left, 1, 0, 0)})
            Return CType(Member("PreviewRichTextBox"), RichTextBox).Text
        End Function

        ''' <summary>User Settings with a DM login typed in: Validate's answer, then OK's result (or what Validate throws).</summary>
        Public Function UserSettings(sUser As String, sPassword As String) As String
            ' Shown modeless so the test can fill and press its controls; Using disposes it
            ' whatever path returns.
            Using oDialog As New Global.CloudFiler.UserOptionsDialog
                oDialog.Show()
                ' Find searches nested containers; index 0 throws if the control does not exist.
                Dim oControl As Func(Of String, Control) = Function(s) oDialog.Controls.Find(s, True)(0)
                oControl("txtValnevikUsername").Text = sUser
                oControl("txtValnevikPassword").Text = sPassword
                ' An exception from Validate is returned as its message, so the caller sees it in
                ' place of the label text.
                Try
                    CType(oControl("btnValidate"), Button).PerformClick()
                Catch ex As Exception
                    Return ex.Message
                End Try
                ' The label is read before OK, which can close the dialog.
                Dim sValidate As String = oControl("lblDMError").Text
                CType(oControl("OK_Button"), Button).PerformClick()
                ' For example "<label text>, OK" when OK ends with that result.
                Return sValidate & ", " & oDialog.DialogResult.ToString()
            End Using
        End Function
    End Class

    ''' <summary>Cloud Filer Admin's window, its config.ini read from sSettings.</summary>
    Public Class AdminRun
        Inherits ProgramRun
        Private ReadOnly _oForm As New Global.CloudFilerAdmin.Form1

        Public Function Open(sSettings As String) As String
            ' The private sConfigPath field is set before Show so the form's load reads config.ini
            ' from sSettings.
            GetType(Global.CloudFilerAdmin.Form1).GetField("sConfigPath", ALL).SetValue(_oForm, sSettings)
            _oForm.Show()
            Return State(False)
        End Function

        ''' <summary>The integration chosen with the mouse, as its user does.</summary>
        Public Function Choose(sIntegration As String) As String
            Dim oList As ComboBox = CType(Value(_oForm, "cbxIntegrationType"), ComboBox)
            ' The mouse-click handler runs first, as a user's click does before picking; setting
            ' SelectedItem then raises the selection events.
            GetType(Global.CloudFilerAdmin.Form1).GetMethod("cbxIntegrationType_MouseClick", ALL).Invoke(_oForm, {oList, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            oList.SelectedItem = sIntegration
            Return State(True)
        End Function

        Private Function State(bLabel As Boolean) As String
            Application.DoEvents()
            ' Joins the selected integration, "file store" with the group box's Enabled state, the
            ' module label (only after a choice) followed by the connection string field, and
            ' every message-box text seen so far joined with "|".
            Return String.Join(", ", CType(Value(_oForm, "cbxIntegrationType"), ComboBox).SelectedItem, "file store " & CType(Value(_oForm, "GroupBoxFileStore"), GroupBox).Enabled,
                               If(bLabel, CType(Value(_oForm, "lblModuleSupported"), Label).Text & ", ", "") & Value(_oForm, "_ValnevikAEConnectionString"), String.Join("|", Seen))
        End Function
    End Class
End Namespace
