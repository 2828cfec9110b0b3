Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports CloudFiler
Imports Xunit.Abstractions

<Assembly: TestCollectionOrderer("VBTests.CloudFilerApp.StartFirst", "VBTests")>

Namespace CloudFilerApp
    ''' <summary>
    ''' Runs the start test first: it runs the program in a domain of its own, and Mono's Windows Forms
    ''' there marshals the splash's calls slowly once windows were shown in this domain (the whole run
    ''' takes minutes longer). The SCM stand-in's collection runs last: Mono's WCF
    ''' client leaves a completed TransactionScope on the test thread, on which the other collections'
    ''' SqlClient and ODBC connections then fail to open. The rest keep their order by name.
    ''' </summary>
    Public Class StartFirst
        Implements ITestCollectionOrderer
        Public Function OrderTestCollections(oCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
            Return oCollections.OrderBy(Function(c) If(c.DisplayName.Contains("StartTests"), 0, If(c.DisplayName = "SCM stand-in", 2, 1))).ThenBy(Function(c) c.DisplayName)
        End Function
    End Class

    ''' <summary>
    ''' Starts CloudFiler's main window behind the licence check, as a licensed seat reaches it:
    ''' the splash's outcome (can load, no error, not cancelled, seats not exceeded) is set, Cloud
    ''' Filer Admin's own save writes config.ini, the settings database and control.xml, and
    ''' MainForm is shown, so its Load runs InitiateForm. The licence itself is never passed.
    ''' The config folder under CommonApplicationData is kept aside for the run and put back.
    ''' </summary>
    Friend Class Seat
        Implements IDisposable
        Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "cfjobs-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Public ReadOnly Settings, Clients, Cloud, Tablet, Phone As String
        Public ReadOnly Config As String = CStr(Globals("_sConfigDefaultPath"))
        Public Form As MainForm
        Public ReadOnly Dialogs As New Dialogs()

        ''' <param name="sDsn">the client list DSN (table ClientList), or Nothing for the list from folder names</param>
        Sub New(Optional sDsn As String = Nothing, Optional bShow As Boolean = True)
            Settings = Dir("settings") : Clients = Dir("clients") : Cloud = Dir("cloud") : Tablet = Dir("tablet") : Phone = Dir("phone")
            If Directory.Exists(Config) Then Directory.Move(Config, Config & Path.GetFileName(Root))
            AdminSaves(sDsn)
            For Each s In {"bApplicationCanLoad"} : Globals(s) = True : Next
            For Each s In {"bApplicationError", "bRegistrationCancel", "bUserExceeds", "bFirstTimeLoad"} : Globals(s) = False : Next
            Globals("sSelectedClientOnTheList") = ""
            Globals("sCurrentViewDisplay") = ""
            If bShow Then Show()
        End Sub

        ''' <summary>A seat with client A001 (Tax, letter.txt) and B002, cloud folder A001\Shared, tablet folder Board; A001 picked with Go.</summary>
        Public Shared Function Picked() As Seat
            Dim s As New Seat(bShow:=False)
            s.Dir("clients", "A001", "Tax")
            File.WriteAllText(Path.Combine(s.Clients, "A001", "letter.txt"), "Dear client")
            s.Dir("clients", "B002")
            s.Dir("cloud", "A001", "Shared")
            s.Dir("tablet", "Board")
            s.Show()
            s.Go("A001")
            Return s
        End Function

        ''' <summary>Picks sClient in the client list and presses Go.</summary>
        Public Sub Go(sClient As String)
            Ctl(Of ComboBox)(Form, "ComboBoxClientList").SelectedItem = sClient
            Run("ButtonGO_Click", Nothing, EventArgs.Empty)
        End Sub

        Public Function Dir(ParamArray sParts() As String) As String
            Dim s As String = Path.Combine({Root}.Concat(sParts).ToArray())
            Directory.CreateDirectory(s)
            Return s
        End Function

        ''' <summary>Cloud Filer Admin's own Save, with the folders above and the Directory Structure integration.</summary>
        Private Sub AdminSaves(sDsn As String)
            Using f As New CloudFilerAdmin.Form1()
                Reach.SetField(f, "_sConfigDBFullpath", Path.Combine(Settings, "cpconfig.mdb"))
                Reach.Run(f, "CreateDatabase")
                Reach.Run(f, "LoadIntegrationType")
                Reach.Run(f, "LoadDSNList")
                Dim sBoxes() As String = {"txtSystemSettings", "txtDirectoryStrucPath", "txtPortalPath", "txtMobileDevice", "txtSmartPhonePath", "txtPortalURL"}
                Dim sValues() As String = {Settings, Clients, Cloud, Tablet, Phone, "http://127.0.0.1:18790/portal"}
                For i As Integer = 0 To sBoxes.Length - 1
                    Ctl(Of TextBox)(f, sBoxes(i)).Text = sValues(i)
                Next
                Ctl(Of ComboBox)(f, "cbxIntegrationType").SelectedItem = "Directory Structure"
                Ctl(Of ComboBox)(f, "cbCloudDefaultView").SelectedItem = "Cloud Filer"
                Ctl(Of CheckBox)(f, "chkAlwaysShowFile").Checked = True
                Ctl(Of CheckBox)(f, "CheckBoxUseWithClientList").Checked = True
                Ctl(Of CheckBox)(f, "CheckBoxAlwaysUseFolderList").Checked = sDsn Is Nothing
                If sDsn IsNot Nothing Then
                    Ctl(Of ComboBox)(f, "cbxDsnName").SelectedItem = sDsn
                    Ctl(Of TextBox)(f, "txtDsnLogin").Text = "cf"
                    Ctl(Of TextBox)(f, "txtDsnPassword").Text = "cf"
                    Ctl(Of ComboBox)(f, "ComboBoxTableViews").Items.Add("ClientList")
                    Ctl(Of ComboBox)(f, "ComboBoxTableViews").SelectedItem = "ClientList"
                    Ctl(Of ListBox)(f, "ListBoxClientList").Items.AddRange({"ClientCode", "ClientName"})
                End If
                Reach.Run(f, "SaveToolStripMenuItem1_Click", Nothing, EventArgs.Empty)
            End Using
        End Sub

        ''' <summary>Shows the main window: its Load waits for the licence outcome and runs InitiateForm.</summary>
        Public Sub Show()
            Form = New MainForm()
            Form.sParam = ""
            Form.Show()
            Application.DoEvents()
        End Sub

        ''' <summary>Runs one of MainForm's own handlers or routines.</summary>
        Public Function Run(sName As String, ParamArray oArgs() As Object) As Object
            Return Reach.Run(Form, sName, oArgs)
        End Function

        Public Function Item(sName As String) As ToolStripMenuItem
            Return CType(Member(sName), ToolStripMenuItem)
        End Function

        ''' <summary>A designer member of the main window (menu item, tooltip).</summary>
        Public Function Member(sName As String) As Object
            Return GetType(MainForm).GetProperty(sName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Form)
        End Function

        Public Function Tree(sName As String) As TreeView
            Return Ctl(Of TreeView)(Form, sName)
        End Function

        ''' <summary>Clicks a node of a tree as a user does (NodeMouseClick with the node's own point).</summary>
        Public Sub Click(oTree As TreeView, oNode As TreeNode, Optional oButton As MouseButtons = MouseButtons.Left)
            Dim p As Drawing.Point = New Drawing.Point(oNode.Bounds.X + 2, oNode.Bounds.Y + 2)
            Run(oTree.Name & "_NodeMouseClick", oTree, New TreeNodeMouseClickEventArgs(oNode, oButton, 1, p.X, p.Y))
        End Sub

        ''' <summary>Drops onto a node of a tree (DragDrop with the node's screen point).</summary>
        Public Sub Drop(oTree As TreeView, oNode As TreeNode)
            Dim p As Drawing.Point = oTree.PointToScreen(New Drawing.Point(oNode.Bounds.X + 2, oNode.Bounds.Y + 2))
            Run(oTree.Name & "_DragDrop", oTree, New DragEventArgs(New DataObject(), 0, p.X, p.Y, DragDropEffects.Copy, DragDropEffects.Copy))
        End Sub

        ''' <summary>
        ''' Runs oWhile, in which the window starts Cloud Filer Admin from its own folder: Mono's
        ''' Application.StartupPath is the folder of the process's first argument, which is CloudFiler.exe
        ''' meanwhile instead of the test host. True when an Admin started with sSwitch shows its window
        ''' on the X display; it is then ended.
        ''' </summary>
        Public Shared Function AdminStarted(sSwitch As String, oWhile As Action) As Boolean
            Dim sHost() As String = Environment.GetCommandLineArgs()
            mono_runtime_set_main_args(1, {GetType(MainForm).Assembly.Location})
            Dim oSeen As Task(Of Boolean) = Task.Run(Function()
                                                         For i As Integer = 1 To 300
                                                             For Each p As Process In Process.GetProcesses()
                                                                 Try
                                                                     If Not File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains("Cloud Filer Admin.exe" & vbNullChar & sSwitch) Then Continue For
                                                                     Using x As Process = Process.Start(New ProcessStartInfo("xdotool", "search --onlyvisible --pid " & p.Id & " --name ""^Cloud Filer Administration$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                                                                         x.WaitForExit()
                                                                         If x.ExitCode = 0 Then p.Kill() : Return True
                                                                     End Using
                                                                 Catch ex As Exception
                                                                 End Try
                                                             Next
                                                             Threading.Thread.Sleep(100)
                                                         Next
                                                         Return False
                                                     End Function)
            Try
                oWhile()
                Return oSeen.Result
            Finally
                mono_runtime_set_main_args(sHost.Length, sHost)
            End Try
        End Function

        <Runtime.InteropServices.DllImport("__Internal")>
        Private Shared Function mono_runtime_set_main_args(iArgc As Integer, sArgv() As String) As Integer
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Form IsNot Nothing AndAlso Not Form.IsDisposed Then Form.Close()
            ' The window and the dialogs it kept (default instances are hidden, not disposed, on close).
            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray() : oForm.Dispose() : Next
            If Form IsNot Nothing Then Form.Dispose()
            Dialogs.Dispose()
            If Directory.Exists(Config) Then Directory.Delete(Config, True)
            If Directory.Exists(Config & Path.GetFileName(Root)) Then Directory.Move(Config & Path.GetFileName(Root), Config)
            Directory.Delete(Root, True)
        End Sub
    End Class

    ''' <summary>
    ''' Answers the modal dialogs a handler opens: message boxes (Yes/OK unless told otherwise) and
    ''' any other modal form through Answer; keeps the message texts.
    ''' </summary>
    Friend Class Dialogs
        Implements IDisposable
        Public ReadOnly Seen As New List(Of String)
        Public Answers As New Queue(Of DialogResult)
        ''' <summary>For a modal form that is not a message box: what to do with it, closing it included (without it the form is closed with OK).</summary>
        Public OnForm As Action(Of Form)
        Private ReadOnly _oHandled As New HashSet(Of Form)
        Private ReadOnly _oTimer As New Timer With {.Interval = 50}

        Sub New()
            AddHandler _oTimer.Tick, AddressOf Answer
            _oTimer.Start()
        End Sub

        Private Sub Answer(sender As Object, e As EventArgs)
            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If Not oForm.Modal OrElse Not oForm.Visible Then Continue For
                Dim sText As Object = Reach.Field(oForm, "msgbox_text")
                If sText Is Nothing Then
                    If _oHandled.Contains(oForm) Then Continue For
                    _oHandled.Add(oForm)
                    Seen.Add(oForm.GetType().Name)
                    ' Run after this tick, so the dialogs the form opens in turn are answered too.
                    Dim f As Form = oForm
                    If OnForm IsNot Nothing Then oForm.BeginInvoke(Sub() OnForm(f)) Else oForm.DialogResult = DialogResult.OK
                Else
                    Seen.Add(CStr(sText))
                    Dim bYesNo As Boolean = CInt(Reach.Field(oForm, "msgbox_buttons")) = MessageBoxButtons.YesNo
                    oForm.DialogResult = If(Not bYesNo, DialogResult.OK, If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Yes))
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _oTimer.Dispose()
        End Sub
    End Class

    Friend Module Reach
        Private ReadOnly Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

        ''' <summary>CloudFiler's FriendModule globals, which the splash and the main window share.</summary>
        Friend Property Globals(sName As String) As Object
            Get
                Return GetType(MainForm).Assembly.GetType("CloudFiler.FriendModule").GetField(sName, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
            End Get
            Set(value As Object)
                GetType(MainForm).Assembly.GetType("CloudFiler.FriendModule").GetField(sName, BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, value)
            End Set
        End Property

        Friend Function Field(o As Object, sName As String) As Object
            Dim t As Type = o.GetType()
            While t IsNot Nothing
                Dim f As FieldInfo = t.GetField(sName, Flags)
                If f IsNot Nothing Then Return f.GetValue(o)
                t = t.BaseType
            End While
            Return Nothing
        End Function

        Friend Sub SetField(o As Object, sName As String, oValue As Object)
            o.GetType().GetField(sName, Flags).SetValue(o, oValue)
        End Sub

        Friend Function Run(o As Object, sName As String, ParamArray oArgs() As Object) As Object
            Return o.GetType().GetMethod(sName, Flags).Invoke(o, oArgs)
        End Function

        ''' <summary>Runs a routine of one of CloudFiler's modules.</summary>
        Friend Function RunIn(sModule As String, sName As String, ParamArray oArgs() As Object) As Object
            Return GetType(MainForm).Assembly.GetType("CloudFiler." & sModule).GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, oArgs)
        End Function

        Friend Function Ctl(Of T As Control)(f As Control, sName As String) As T
            Return CType(f.Controls.Find(sName, True)(0), T)
        End Function

        ''' <summary>The sample client list DSN (stubs/odbc/setup-dsn.sh) on a database of its own; removed by Dispose.</summary>
        Friend Function SampleDsn(sDsn As String, sDb As String) As IDisposable
            Dim sRoot As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
            Using p As Process = Process.Start(New ProcessStartInfo("sh", String.Format("""{0}"" {1} ""{2}""", Path.Combine(sRoot, "stubs", "odbc", "setup-dsn.sh"), sDsn, sDb)) With {.UseShellExecute = False})
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
            Return New Undo(Sub() Process.Start(New ProcessStartInfo("odbcinst", "-u -s -l -n " & sDsn) With {.UseShellExecute = False}).WaitForExit())
        End Function

        ''' <summary>Header and value pairs written to a settings database's sysHeader and sysValue, as the Admin saves them.</summary>
        Friend Sub WriteSettings(oConn As JetOleDb.OleDbConnection, sSettings() As String)
            For i As Integer = 0 To sSettings.Length - 1 Step 2
                Dim oCmd As New JetOleDb.OleDbCommand("INSERT INTO [sysHeader] ([value]) VALUES (?)", oConn)
                oCmd.Parameters.AddWithValue("?", sSettings(i))
                oCmd.ExecuteNonQuery()
                oCmd = New JetOleDb.OleDbCommand("INSERT INTO [sysValue] ([headerId], [value]) VALUES (?, ?)", oConn)
                oCmd.Parameters.AddWithValue("?", i \ 2 + 1)
                oCmd.Parameters.AddWithValue("?", sSettings(i + 1))
                oCmd.ExecuteNonQuery()
            Next
        End Sub

        Friend Class Undo
            Implements IDisposable
            Private ReadOnly _a As Action
            Sub New(a As Action)
                _a = a
            End Sub
            Public Sub Dispose() Implements IDisposable.Dispose
                _a()
            End Sub
        End Class
    End Module
End Namespace
