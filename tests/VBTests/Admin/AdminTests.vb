Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CloudFilerAdmin
Imports Xunit

Namespace Admin
    ''' <summary>
    ''' The sample client-list DSN CFClients (stubs/odbc/setup-dsn.sh: the SQL Server driver stand-in
    ''' over a SQLite database), registered for the run and removed after it.
    ''' </summary>
    Public Class OdbcSample
        Implements IDisposable
        ''' <summary>
        ''' Finds the repository root five folders above the test output folder, then runs
        ''' setup-dsn.sh through sh with the data source name and a database file in the temp
        ''' folder; a nonzero exit code fails the fixture, and with it every test in the class.
        ''' </summary>
        Public Sub New()
            Dim sRoot As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
            Using p As Process = Process.Start(New ProcessStartInfo("sh", String.Format("""{0}"" CFClients ""{1}""", Path.Combine(sRoot, "stubs", "odbc", "setup-dsn.sh"), Path.Combine(Path.GetTempPath(), "cfadmin-clients.db"))) With {.UseShellExecute = False})
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
        End Sub
        ''' <summary>
        ''' Removes the CFClients data source with odbcinst, then deletes the database file the
        ''' constructor named.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Process.Start(New ProcessStartInfo("odbcinst", "-u -s -l -n CFClients") With {.UseShellExecute = False}).WaitForExit()
            File.Delete(Path.Combine(Path.GetTempPath(), "cfadmin-clients.db"))
        End Sub
    End Class

    ''' <summary>
    ''' Answers the modal dialogs a handler opens: message boxes (Yes/OK unless told otherwise) and
    ''' folder pickers (the next queued folder, else Cancel), and keeps the message texts. The one
    ''' made last answers, until it is disposed.
    ''' </summary>
    Friend Class Dialogs
        Implements IDisposable
        ''' <summary>
        ''' The texts of the message boxes this instance answered, in the order they were answered.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer ticks through the message loop of the thread that made it, so the
        ''' loop of an open modal dialog keeps it ticking while the handler that opened the dialog
        ''' is blocked.
        ''' </summary>
        Private ReadOnly _oTimer As New Timer With {.Interval = 50}
        Private ReadOnly _oFolders As New Queue(Of String)
        Private ReadOnly _oAnswers As New Queue(Of DialogResult)
        ''' <summary>
        ''' _oShown holds each dialog seen on some tick, and _oAnswered holds each one already given
        ''' a result, so a dialog is answered once at most.
        ''' </summary>
        Private ReadOnly _oShown As New HashSet(Of Form), _oAnswered As New HashSet(Of Form)
        ''' <summary>
        ''' Only the instance stored here answers (see Answer), so a Dialogs made inside a test
        ''' takes over from the one the test class holds.
        ''' </summary>
        Private Shared _oCurrent As Dialogs
        ''' <summary>
        ''' Field initializers run before the constructor body, so this captures the instance that
        ''' was current before this one sets itself as current.
        ''' </summary>
        Private ReadOnly _oPrevious As Dialogs = _oCurrent

        ''' <summary>
        ''' Folders go to the folder pickers and results go to the Yes/No boxes, each in queue
        ''' order; either array may be omitted.
        ''' </summary>
        Sub New(Optional sFolders() As String = Nothing, Optional oAnswers() As DialogResult = Nothing)
            If sFolders IsNot Nothing Then Array.ForEach(sFolders, AddressOf _oFolders.Enqueue)
            If oAnswers IsNot Nothing Then Array.ForEach(oAnswers, AddressOf _oAnswers.Enqueue)
            _oCurrent = Me
            AddHandler _oTimer.Tick, AddressOf Answer
            _oTimer.Start()
        End Sub

        Private Sub Answer(sender As Object, e As EventArgs)
            If _oCurrent IsNot Me Then Exit Sub
            ' Takes a snapshot because giving a dialog its result closes it, which changes
            ' OpenForms during the loop.
            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                ' A dialog is answered on the tick after the one that first sees it shown.
                If Not oForm.Modal OrElse Not oForm.Visible OrElse _oShown.Add(oForm) OrElse Not _oAnswered.Add(oForm) Then Continue For
                ' A form whose "owner" field holds a FolderBrowserDialog is treated as a folder
                ' picker. When no such field exists, Field returns Nothing, so the form falls
                ' through to the message box branch.
                Dim oOwner As Object = Field(oForm, "owner")
                If TypeOf oOwner Is FolderBrowserDialog Then
                    If _oFolders.Count = 0 Then
                        oForm.DialogResult = DialogResult.Cancel
                    Else
                        ' Writes the dequeued folder into the picker's private selectedPath before
                        ' OK closes it, so the handler reads that folder as the pick.
                        SetField(oOwner, "selectedPath", _oFolders.Dequeue())
                        oForm.DialogResult = DialogResult.OK
                    End If
                Else
                    Seen.Add(CStr(Field(oForm, "msgbox_text")))
                    Dim bYesNo As Boolean = CInt(Field(oForm, "msgbox_buttons")) = MessageBoxButtons.YesNo
                    ' A box other than Yes/No always gets OK. A Yes/No box takes the next queued
                    ' result, else Yes: with {No} queued, the first Yes/No box gets No and any
                    ' later one gets Yes.
                    oForm.DialogResult = If(Not bYesNo, DialogResult.OK, If(_oAnswers.Count > 0, _oAnswers.Dequeue(), DialogResult.Yes))
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _oTimer.Dispose()
            ' Hands answering back to the instance that was current when this one was made.
            _oCurrent = _oPrevious
        End Sub
    End Class

    Friend Module Reach
        ''' <summary>
        ''' Searches the object's type and then each base type for a public or non-public instance
        ''' field, returning the first match's value, or Nothing when no type in the chain declares
        ''' the name.
        ''' </summary>
        Friend Function Field(o As Object, sName As String) As Object
            Dim t As Type = o.GetType()
            While t IsNot Nothing
                Dim f As FieldInfo = t.GetField(sName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
                If f IsNot Nothing Then Return f.GetValue(o)
                t = t.BaseType
            End While
            Return Nothing
        End Function
        Friend Sub SetField(o As Object, sName As String, oValue As Object)
            ' Unlike Field, this looks only at the object's own type and only at non-public
            ' fields. The name must be declared there, or GetField returns Nothing and SetValue
            ' fails.
            o.GetType().GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(o, oValue)
        End Sub
        ''' <summary>Runs one of Form1's own handlers or routines.</summary>
        Friend Function Run(f As Form1, sName As String, ParamArray oArgs() As Object) As Object
            ' Handlers need sender and e in oArgs (the tests pass Nothing and EventArgs.Empty). An
            ' exception from the invoked method arrives wrapped in a TargetInvocationException.
            Return GetType(Form1).GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, oArgs)
        End Function
        ''' <summary>Clicks with the X pointer (xdotool) at a point of a control (its middle by default), the control's form moved so it is on the screen, and runs the events a second.</summary>
        Friend Sub ClickOnScreen(c As Control, Optional x As Integer = -1, Optional y As Integer = -1)
            Dim f As Form = c.FindForm(), p As Drawing.Point = c.PointToScreen(Drawing.Point.Empty)
            ' Moves the form so the control's top-left corner lands at screen point (100, 100).
            ' With the form at (300, 200) and the control at (340, 260) on screen, the form goes
            ' to (60, 40).
            f.Location = New Drawing.Point(f.Left + 100 - p.X, f.Top + 100 - p.Y)
            ' Lets the move take effect before the pointer is sent, so the screen coordinates
            ' below are correct.
            Application.DoEvents()
            ' The default point is the control's middle; a control 121 pixels wide is clicked at x
            ' = 100 + 60 = 160.
            Xdotool(String.Format("mousemove {0} {1} click 1", 100 + If(x < 0, c.Width \ 2, x), 100 + If(y < 0, c.Height \ 2, y)))
        End Sub
        ''' <summary>Runs xdotool with sArgs on the X display, and the events while it runs and a second after.</summary>
        Friend Sub Xdotool(sArgs As String)
            Dim oRun As Process = Process.Start("xdotool", sArgs), t As Date = Date.MaxValue
            Do While Now < t
                ' The one-second deadline is set only once, on the first pass that finds xdotool
                ' has exited, and events keep being pumped every 20 ms until it passes.
                If oRun.HasExited AndAlso t = Date.MaxValue Then t = Now.AddSeconds(1)
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
        End Sub
        Friend Function NewFolder() As String
            ' Each folder gets eight random hex characters under a common cfadmin-tests folder,
            ' which Dispose deletes as a whole.
            Dim s As String = Path.Combine(Path.GetTempPath(), "cfadmin-tests", Guid.NewGuid().ToString("N").Substring(0, 8))
            Directory.CreateDirectory(s)
            Return s
        End Function
    End Module

    ''' <summary>
    ''' Test classes in the same named xUnit collection do not run in parallel with one another.
    ''' </summary>
    <Collection("Cloud Filer Admin")>
    Public Class AdminTests
        Implements IDisposable, IClassFixture(Of OdbcSample)
        Private ReadOnly _oForm As Form1
        Private ReadOnly _sConfig As String
        Private ReadOnly _bKept As Byte()
        ''' <summary>
        ''' Answers any dialog that no Dialogs made inside a test is answering; Dispose asserts that
        ''' it saw none.
        ''' </summary>
        Private ReadOnly _oStray As New Dialogs()

        Public Sub New()
            _oForm = New Form1()
            ' Form1's private config folder tells the tests where config.ini lives.
            _sConfig = CStr(Field(_oForm, "sConfigPath"))
            ' Each test starts without config.ini; Dispose puts back any file found here, byte for
            ' byte.
            If File.Exists(Ini()) Then _bKept = File.ReadAllBytes(Ini())
            File.Delete(Ini())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Cleanup comes first and the assertion last, so config.ini and the temp folders are
            ' restored even when a stray dialog fails the test.
            _oStray.Dispose()
            _oForm.Dispose()
            File.Delete(Ini())
            If _bKept IsNot Nothing Then File.WriteAllBytes(Ini(), _bKept)
            If Directory.Exists(Path.Combine(Path.GetTempPath(), "cfadmin-tests")) Then Directory.Delete(Path.Combine(Path.GetTempPath(), "cfadmin-tests"), True)
            Assert.Empty(_oStray.Seen)
        End Sub

        ''' <summary>A settings folder with a new settings database, picked through the system settings button.</summary>
        Private Function NewSettings(f As Form1) As String
            Dim sFolder As String = NewFolder()
            ' The picker gets the new empty folder, and the Yes/No box about the missing
            ' configuration file is answered Yes by default.
            Using oDialogs As New Dialogs({sFolder})
                Run(f, "ButtonDatabase_Click", Nothing, EventArgs.Empty)
                ' The first test shows that this answer leaves cpconfig.mdb in the picked folder.
                Assert.Contains(oDialogs.Seen, Function(s) s.StartsWith("Selected folder does not contain configuration file"))
            End Using
            Return sFolder
        End Function

        Private Function Ini(Optional sKey As String = Nothing) As String
            If sKey Is Nothing Then Return Path.Combine(_sConfig, "config.ini")
            ' Reads a key from the General section of config.ini, with an empty string when the
            ' key is missing.
            Return IniModule.INIRead(Ini(), "General", sKey, "")
        End Function

        <Fact>
        Public Sub FolderPickers_SystemSettingsCreatesTheDatabaseInANewFolder_OthersFillTheirPaths()
            Dim sSettings As String = NewSettings(_oForm)
            Assert.True(File.Exists(Path.Combine(sSettings, "cpconfig.mdb")))
            Assert.Equal(sSettings, _oForm.txtSystemSettings.Text)
            Assert.True(_oForm.SettingsGroupBox.Enabled)
            Assert.Equal({"None", "Directory Structure", "VALNEVIK_DM", "Interwoven", "HandiSoft", "Topdocs"}, _oForm.cbxIntegrationType.Items.Cast(Of String).ToArray())

            ' The four buttons below dequeue these folders in call order, so their order must
            ' match the text boxes compared at the end.
            Dim sFolders() As String = {NewFolder(), NewFolder(), NewFolder(), NewFolder()}
            Using New Dialogs(sFolders)
                Run(_oForm, "ButtonClientFolder_Click", Nothing, EventArgs.Empty)
                Run(_oForm, "ButtonCloudFolder_Click", Nothing, EventArgs.Empty)
                Run(_oForm, "ButtonTabletFolder_Click", Nothing, EventArgs.Empty)
                Run(_oForm, "btnSmartPhonePath_Click", Nothing, EventArgs.Empty)
            End Using
            Assert.Equal(sFolders, {_oForm.txtDirectoryStrucPath.Text, _oForm.txtPortalPath.Text, _oForm.txtMobileDevice.Text, _oForm.txtSmartPhonePath.Text})
        End Sub

        <Theory>
        <InlineData("-a", "Click on REFRESH button on Main application to apply the changes")>
        <InlineData("-l", "Please RELOAD Cloud Filer to apply the changes")>
        Public Sub Start_AsCloudFilerStartsIt_LoadsConfigIniSettingsDatabaseDsnListAndIntegrationTypes_MissingConfigIniLeavesSettingsOff(sStart As String, sPrompt As String)
            ' No config.ini exists at this point, which is why the settings group starts disabled.
            Run(_oForm, "Form1_Load", Nothing, EventArgs.Empty)
            Assert.Equal("No configuration database found", _oForm.lblDatabasename.Text)
            Assert.False(_oForm.SettingsGroupBox.Enabled)
            Dim sSettings As String = NewSettings(_oForm)
            _oForm.cbxIntegrationType.SelectedItem = "Topdocs"
            _oForm.txtPortalPath.Text = "/tmp/cloud"
            Run(_oForm, "SaveToolStripMenuItem1_Click", Nothing, EventArgs.Empty)

            ' The program itself, started with CloudFiler's argument; File > Save prompts and closes it.
            Dim oProgram As New Threading.Thread(Sub() GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {sStart}}))
            ' Windows Forms needs a single-threaded apartment on the thread that runs its message
            ' loop.
            oProgram.SetApartmentState(Threading.ApartmentState.STA)
            oProgram.Start()
            Dim oShown As Form1 = Nothing
            ' Polls every 100 ms until a visible Form1 appears or the program thread has ended.
            Do Until oShown IsNot Nothing OrElse Not oProgram.IsAlive
                Threading.Thread.Sleep(100)
                Try
                    ' Enumerating OpenForms while the other thread changes it can throw
                    ' InvalidOperationException; the poll then just tries again.
                    oShown = Application.OpenForms.OfType(Of Form1).FirstOrDefault(Function(f) f.Visible)
                Catch ex As InvalidOperationException
                End Try
            Loop
            ' Created through Invoke so its timer belongs to the program's thread and ticks in
            ' that thread's message loop, where the program's dialogs are shown.
            Dim oDialogs As Dialogs = CType(oShown.Invoke(Function() New Dialogs()), Dialogs)
            ' Running the assertions through Invoke puts them on the program's thread, and Invoke
            ' sends any failure back to the test thread.
            oShown.Invoke(Sub()
                              Assert.Equal({sSettings, "/tmp/cloud", "cpconfig.mdb", "Topdocs"}, {oShown.txtSystemSettings.Text, oShown.txtPortalPath.Text, oShown.lblDatabasename.Text, oShown.cbxIntegrationType.SelectedItem})
                              Assert.Equal(6, oShown.cbxIntegrationType.Items.Count)
                              Assert.Contains("CFClients", oShown.cbxDsnName.Items.Cast(Of String))
                              ' A save that its checks refuse shows their message only, and the window stays.
                              oShown.cbxIntegrationType.SelectedItem = "Directory Structure"
                              ' Directory Structure without a client folder is refused; the
                              ' refusal text is the first message checked at the end.
                              oShown.SaveToolStripMenuItem1.PerformClick()
                              Assert.True(oShown.Visible)
                              oShown.cbxIntegrationType.SelectedItem = "Topdocs"
                          End Sub)
            ' BeginInvoke does not wait, because this save prompts and then ends the program's
            ' loop.
            oShown.BeginInvoke(Sub() oShown.SaveToolStripMenuItem1.PerformClick())
            ' Fails the test if the program has not ended within 30 seconds.
            Assert.True(oProgram.Join(TimeSpan.FromSeconds(30)))
            oDialogs.Dispose()
            ' Exactly two messages are expected: the refusal first, then the prompt for the
            ' theory's switch.
            Assert.Equal({"Please select Client Folder Path", sPrompt}, oDialogs.Seen)
        End Sub

        <Fact>
        Public Sub SaveAndExit_WriteConfigIniSettingsDatabaseAndControlXml_CloudFilerReadsThemBack()
            Run(_oForm, "Form1_Load", Nothing, EventArgs.Empty)
            Dim sSettings As String = NewSettings(_oForm), sClients As String = NewFolder()
            _oForm.cbxIntegrationType.SelectedItem = "Directory Structure"
            _oForm.txtDirectoryStrucPath.Text = sClients
            _oForm.txtMobileDevice.Text = "/tmp/tablet"
            _oForm.CheckBoxUseWithClientList.Checked = True
            _oForm.txtPortalURL.Text = "http://127.0.0.1/portal"
            _oForm.chkAlwaysShowFile.Checked = True
            _oForm.cbCloudDefaultView.SelectedItem = "Tablet Device"
            _oForm.CheckBoxUseSP.Checked = True
            _oForm.TextBoxSPPassword.Text = "sp secret"
            _oForm.CheckBoxSPUseCustomRootFolder.Checked = True
            _oForm.CheckBoxInterwoven.Checked = True
            For Each oBox As TextBox In {_oForm.TextBoxFileSiteServer, _oForm.TextBoxFileSiteDMS, _oForm.TextBoxFileSiteLogin}
                oBox.Text = "127.0.0.1"
            Next
            Run(_oForm, "SaveToolStripMenuItem1_Click", Nothing, EventArgs.Empty)

            ' The ticked client list box is written to config.ini as "1".
            Assert.Equal({sSettings, sClients, "/tmp/tablet", "1"}, {Ini("systemsettings"), Ini("clientfolder"), Ini("mobiledevice"), Ini("useclientlist")})
            Dim oControl As New Xml.XmlDocument()
            oControl.Load(Path.Combine(sSettings, "control.xml"))
            Assert.Equal("1", oControl.SelectSingleNode("/Config/Users/@userId").Value)
            ' Reads the settings back with CloudFiler's own loader, which fills static fields of
            ' its FriendModule.
            Dim oFriend As Type = GetType(Global.CloudFiler.MainForm).Assembly.GetType("CloudFiler.FriendModule")
            Dim oField As Func(Of String, FieldInfo) = Function(s) oFriend.GetField(s, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static)
            ' Points the loader at the database the Admin just wrote.
            oField("_sConfigDBFullpath").SetValue(Nothing, Path.Combine(sSettings, "cpconfig.mdb"))
            oFriend.GetMethod("LoadSystemSetting", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, Nothing)
            Assert.Equal({"Directory Structure", "True", "Tablet Device", "http://127.0.0.1/portal", "sp secret", "127.0.0.1"},
                         {"sIntegrationType", "bAlwaysShowFiles", "sDefaultCloudView", "_sPortalURL", "sSPPassword", "sFileSiteServer"}.Select(Function(s) CStr(oField(s).GetValue(Nothing))).ToArray())
            File.Delete(Ini())
            ' One Yes is queued for the save prompt that Exit shows.
            Using oAgain As New Form1(), oDialogs As New Dialogs(Nothing, {DialogResult.Yes})
                ' Without config.ini the start takes the user's rows from the settings database.
                SetField(oAgain, "_sConfigDBFullpath", Path.Combine(sSettings, "cpconfig.mdb"))
                Run(oAgain, "Form1_Load", Nothing, EventArgs.Empty)
                Assert.Equal({"Directory Structure", "http://127.0.0.1/portal", sClients}, {oAgain.cbxIntegrationType.SelectedItem, oAgain.txtPortalURL.Text, oAgain.txtDirectoryStrucPath.Text})
                ' The loaded ticks enable their fields as a click does.
                Assert.True(oAgain.TextBoxSPPassword.Enabled And oAgain.TextBoxUseSPCustomFolder.Enabled And oAgain.GroupBoxInterwoven.Enabled)
                Assert.Equal("sp secret", SharedModule.sSPPassword)
                Assert.Equal("127.0.0.1", Field(oAgain, "sFileSiteServer"))
                Assert.Empty(oDialogs.Seen)

                ' Exit after a change asks to save; Yes writes config.ini again, a changed folder over the one there.
                File.WriteAllText(Ini(), "[General]" & vbLf & "mobiledevice=/tmp/old" & vbLf)
                oAgain.txtMobileDevice.Text = "/tmp/tablet2"
                Run(oAgain, "ExitToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                ' Only the save prompt was shown.
                Assert.Equal({"You have made changes on some of the settings, would you like to save them?"}, oDialogs.Seen)
            End Using
            Assert.Equal({sSettings, sClients, "/tmp/tablet2"}, {Ini("systemsettings"), Ini("clientfolder"), Ini("mobiledevice")})
        End Sub

        <Fact>
        Public Sub Dsn_TestListsTablesAndFields_ClientListFieldsAddAndDelete_BrokenDsnFails()
            Run(_oForm, "Form1_Load", Nothing, EventArgs.Empty)
            NewSettings(_oForm)
            _oForm.cbxDsnName.SelectedItem = "CFClients"
            ' The login is sent with the DSN chosen from the list, which the class fixture
            ' registered.
            _oForm.txtDsnLogin.Text = "admin"
            Run(_oForm, "btnTestDsn_Click", Nothing, EventArgs.Empty)
            Assert.True(_oForm.DatabaseViewGroup.Enabled)
            ' The two tables or views the sample database offers.
            Assert.Equal({"Clients", "ClientList"}, _oForm.ComboBoxTableViews.Items.Cast(Of String).ToArray())

            _oForm.ComboBoxTableViews.SelectedItem = "ClientList"
            ' Selecting a table fills the field list with that table's columns.
            Assert.Equal({"ClientCode", "ClientName", "CFPath"}, _oForm.ComboBoxDBFields.Items.Cast(Of String).ToArray())
            For Each sField As String In {"ClientCode", "ClientName"}
                _oForm.ComboBoxDBFields.SelectedItem = sField
                Run(_oForm, "btnClientListAddField_Click", Nothing, EventArgs.Empty)
            Next
            _oForm.ListBoxClientList.SelectedItem = "ClientCode"
            Run(_oForm, "btnClientListDel_Click", Nothing, EventArgs.Empty)
            ' Deleting the selected entry leaves only the field added second.
            Assert.Equal({"ClientName"}, _oForm.ListBoxClientList.Items.Cast(Of String).ToArray())

            ' A listed DSN that unixODBC doesn't know.
            _oForm.cbxDsnName.Items.Add("CFBroken")
            ' The name is added to the list only and is never registered as a data source.
            _oForm.cbxDsnName.SelectedItem = "CFBroken"
            Using oDialogs As New Dialogs()
                Run(_oForm, "btnTestDsn_Click", Nothing, EventArgs.Empty)
                ' Assert.Single requires exactly one message with this prefix.
                Assert.Single(oDialogs.Seen, Function(s) s.StartsWith("Test DSN Error: "))
            End Using

            ' Ticking "Use client list" tests the DSN again, which empties Table/View; Save still writes the client list.
            _oForm.cbxDsnName.SelectedItem = "CFClients"
            _oForm.CheckBoxUseWithClientList.Checked = True
            ' The handler runs directly with Nothing for sender and e, after the box has been
            ' ticked in code.
            Run(_oForm, "CheckBoxUseWithClientList_MouseClick", Nothing, Nothing)
            Assert.Null(_oForm.ComboBoxTableViews.SelectedItem)
            _oForm.cbxIntegrationType.SelectedItem = "Topdocs"
            Run(_oForm, "SaveToolStripMenuItem1_Click", Nothing, EventArgs.Empty)
            Using oAgain As New Form1()
                SetField(oAgain, "_sConfigDBFullpath", Field(_oForm, "_sConfigDBFullpath"))
                Run(oAgain, "LoadSystemSetting")
                ' The saved client list comes back with each field name in square brackets.
                Assert.Equal({"[ClientName]"}, oAgain.ListBoxClientList.Items.Cast(Of String).ToArray())
            End Using
        End Sub

        ''' <summary>A pick from the integration type's list with the X pointer: its button opens the list, a click on the item picks it (Mono raises no MouseClick).</summary>
        Private Sub Pick(sItem As String)
            Dim oList As ComboBox = _oForm.cbxIntegrationType
            ' The first click lands 8 pixels inside the right edge at half height and opens the
            ' drop-down.
            ClickOnScreen(oList, oList.Width - 8)
            ' The second click hits the middle of the item's row below the box. With Height 21,
            ' ItemHeight 15 and index 5, y = 21 + 75 + 7 = 103.
            ClickOnScreen(oList, 20, oList.Height + oList.ItemHeight * oList.Items.IndexOf(sItem) + oList.ItemHeight \ 2)
        End Sub

        <Fact>
        Public Sub IntegrationType_ChosenByMouseSetsItsOptions()
            ' The Dialogs answers dialogs shown while the form loads; after it is disposed,
            ' _oStray answers again.
            Using New Dialogs()
                _oForm.Show()
            End Using
            ' This tab holds the integration type list, so it has to be showing before the pointer
            ' can click the list.
            _oForm.TabControlFolderStuct.SelectedTab = _oForm.TabPracticeManagement
            NewSettings(_oForm)
            Pick("Topdocs")
            Assert.True(_oForm.TextBoxTopdocsKey.Enabled)
            Assert.Equal("DSN setup is MANDATORY for this module", _oForm.lblModuleSupported.Text)

            ' Set before the pick so the file store server box picks up this value.
            SetField(_oForm, "sFileServerName", "127.0.0.1")
            Pick("VALNEVIK_DM")
            Assert.False(_oForm.TextBoxTopdocsKey.Enabled)
            Assert.True(_oForm.GroupBoxFileStore.Enabled)
            Assert.Equal("127.0.0.1", _oForm.TextBoxFileStoreServer.Text)
        End Sub

        <Fact>
        Public Sub HelpTooltips_ShowOnClick()
            Using New Dialogs()
                _oForm.Show()
            End Using
            For Each oHelp As PictureBox In {_oForm.PictureBoxCloudFolder, _oForm.PictureBoxHelpDatabase, _oForm.PictureBoxSmartPhoneFolder}
                ClickOnScreen(oHelp)
                ' Reads the ToolTip's private tooltip_window field to check the window it shows.
                Dim oTip As Control = CType(Field(_oForm.ToolTipHelp, "tooltip_window"), Control)
                Assert.True(oTip.Visible)
                Assert.Equal(CStr(Field(_oForm, "sToolTipMessage")), oTip.Text)
            Next
            ' After the loop the message comes from the last picture clicked.
            Assert.StartsWith("Smart phone sync folder", CStr(Field(_oForm, "sToolTipMessage")))
        End Sub
    End Class
End Namespace
