Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports CloudFiler

Namespace CloudFilerApp
    ''' <summary>Seats, the main window's set-up, the client list and the client's documents.</summary>
    <Collection("CloudFiler jobs")>
    Public Class ClientJobs
        ''' <summary>A client folder A001 (Tax, a letter) and B002.</summary>
        Friend Shared Sub Clients(s As Seat)
            ' A001 gets exactly a Tax folder and one letter, and B002 stays empty; later tests
            ' expect A001's document tree to be exactly Tax then letter.txt, so anything added
            ' here changes those checks.
            s.Dir("clients", "A001", "Tax")
            File.WriteAllText(Path.Combine(s.Clients, "A001", "letter.txt"), "Dear client")
            s.Dir("clients", "B002")
        End Sub

        ''' <summary>
        ''' The seat is made with bShow:=False so the client folders exist before Show runs the
        ''' window's set-up, which builds the client list from those folder names.
        ''' </summary>
        <Fact>
        Public Sub MainWindow_SetUpFromTheAdminsConfigIniAndSettingsDatabase_ClientListFromFolderNames()
            Using s As New Seat(bShow:=False)
                Clients(s)
                s.Show()
                Assert.True(s.Form.Visible)
                ' The three globals are compared as one array, so a mismatch reports all three at
                ' once; the cloud portal path must be the seat's own cloud folder.
                Assert.Equal({s.Cloud, "Directory Structure", "http://127.0.0.1:18790/portal"}, {Globals("sCloudPortalPath"), Globals("sIntegrationType"), Globals("_sPortalURL")})
                ' The items are sorted first, so the check holds whatever order the folder names
                ' were read in.
                Assert.Equal({"A001", "B002"}, Ctl(Of ComboBox)(s.Form, "ComboBoxClientList").Items.Cast(Of String).OrderBy(Function(x) x))
                ' And, not AndAlso, so both buttons are read; each must be enabled.
                Assert.True(Ctl(Of Button)(s.Form, "btnDisplayIpadView").Enabled And Ctl(Of Button)(s.Form, "btnIphone").Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub MainWindow_WithoutConfigIni_RunsTheAdminWithL_ThenCloses()
            Using s As New Seat(bShow:=False)
                ' Deleting config.ini after the seat exists but before Show leaves the set-up
                ' nothing to read, which sends it to the admin program instead of the client list.
                File.Delete(Path.Combine(s.Config, "config.ini"))
                ' AdminStarted runs the given action (here Show) and the assert needs it to report
                ' the admin started with the -l switch.
                Assert.True(Seat.AdminStarted("-l", Sub() s.Show()))
                Assert.False(s.Form.Visible)
            End Using
        End Sub

        <Fact>
        Public Sub ClientList_FromTheDsn_GoShowsTheClientsDocuments_AndTheirDetails()
            ' Both resources sit in one Using, so the seat is disposed before the DSN it was
            ' opened with; naming the DSN makes the list come from its rows, three clients though
            ' only two folders exist.
            Using oDsn = SampleDsn("CFJobs", Path.Combine(Path.GetTempPath(), "cfjobs-clients.db")), s As New Seat("CFJobs", bShow:=False)
                Clients(s)
                s.Show()
                Dim oList As ComboBox = Ctl(Of ComboBox)(s.Form, "ComboBoxClientList")
                ' Not sorted: the rows must keep their order, each shown as "code; name".
                Assert.Equal({"A001; Alder and Sons", "B002; Birch Holdings", "C003; Cedar Partners"}, oList.Items.Cast(Of String))
                oList.SelectedIndex = 0
                ' The handler is called by name, not by a click, and it reads the client from
                ' SelectedIndex 0, A001.
                s.Run("ButtonGO_Click", Nothing, EventArgs.Empty)
                Dim oRoot As TreeNode = s.Tree("DocumentDataTreeView").Nodes(0)
                ' The root node's text is the client folder's full path, not just A001.
                Assert.Equal(Path.Combine(s.Clients, "A001"), oRoot.Text)
                Assert.Equal({"Tax", "letter.txt"}, oRoot.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                Assert.Contains("Alder and Sons", CStr(Globals("sTooltipText")))
                ' The client details tip: a click on the spot shows it.
                Admin.Reach.ClickOnScreen(Ctl(Of PictureBox)(s.Form, "PictureBoxClientDetails"))
                ' The tip's window is read through its private tooltip_window field, because only
                ' that control shows whether the real screen click made the tip visible.
                Dim oTip As Control = CType(Field(s.Member("ToolTipClientDetails"), "tooltip_window"), Control)
                Assert.True(oTip.Visible)
                Assert.Contains("Alder and Sons", oTip.Text)
                Assert.Equal("", s.Form.sParam)

                ' A client with no folder: nothing to show, the trees stay off.
                oList.SelectedIndex = 2
                ' A KeyPress carrying Enter runs the same load as GO; C003 has a database row but
                ' no folder, so the document tree stays empty and the folder tree is disabled.
                s.Run("ComboBoxClientList_KeyPress", oList, New KeyPressEventArgs(ControlChars.Cr))
                Assert.Equal(0, s.Tree("DocumentDataTreeView").Nodes.Count)
                Assert.False(s.Tree("FolderTreeView").Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub ClientList_FromFolderNames_TypedAndEnterShowsTheClientsDocuments()
            Using s As New Seat(bShow:=False)
                Clients(s)
                s.Show()
                ' Typed into the list on the X display (xdotool); auto-complete fills in A001, and Enter.
                Dim oList As ComboBox = Ctl(Of ComboBox)(s.Form, "ComboBoxClientList")
                ' Activate and Focus put real keystrokes into the list; without them xdotool types
                ' into whatever window has focus.
                s.Form.Activate()
                oList.Focus()
                ' Each command runs after a 0.3 s sleep; typing A0 with 150 ms between keys leaves
                ' time for auto-complete, and only A001 starts with A0, so Enter loads it.
                For Each sKeys As String In {"type --delay 150 A0", "key Return"}
                    Admin.Reach.Xdotool("sleep 0.3 " & sKeys)
                Next
                Assert.Equal("A001", oList.Text)
                Assert.Equal({"Tax", "letter.txt"}, s.Tree("DocumentDataTreeView").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            End Using
        End Sub

        <Fact>
        Public Sub SeatsExceeded_RemoveUserListsTheSeatsInControlXml_RemovesOne_AndTheWindowCloses()
            Using s As New Seat(bShow:=False)
                Dim sControl As String = Path.Combine(s.Settings, "control.xml")
                ' The Admin's save registered this seat; a second one as the splash registers it.
                RunIn("XmlModule", "WriteXMLNode", sControl, "Config", "Users", New String() {"UName,ben", "Machine,pc-ben"})
                RunIn("XmlModule", "WriteXMLNode", sControl, "Config", "Users", New String() {"UName,cy", "Machine,pc-cy"})
                ' The flag takes Show down the seats-exceeded path before the main window comes
                ' up.
                Globals("bUserExceeds") = True
                Dim sListed As String = ""
                ' OnForm runs on the dialog shown: it records the second column of every row,
                ' selects row 1 (ben, after the seat's own user), removes it and then cancels.
                s.Dialogs.OnForm = Sub(f)
                                       Dim oList As ListView = Ctl(Of ListView)(f, "ListViewUsers")
                                       sListed = String.Join(",", oList.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
                                       oList.Items(1).Selected = True
                                       Reach.Run(f, "btnRemoveUser_Click", Nothing, EventArgs.Empty)
                                       Reach.Run(f, "Cancel_Button_Click", Nothing, EventArgs.Empty)
                                   End Sub
                s.Show()
                ' The seat's own user comes first, then the two added entries in the order
                ' written.
                Assert.Equal(My.User.Name & ",ben,cy", sListed)
                Assert.DoesNotContain("ben", File.ReadAllText(sControl))
                ' The seat count follows the two seats left.
                Assert.Equal("2", CStr(RunIn("XmlModule", "GetAttribute", sControl, "Config", "numberOfChild")))
                ' Even with a seat freed, the window does not stay up once the dialog is
                ' cancelled.
                Assert.False(s.Form.Visible)
            End Using
        End Sub
    End Class
End Namespace
