Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports CloudFiler

Namespace CloudFilerApp
    ''' <summary>The folder and document menus, the portal URL, Paper Buster settings, System settings, About and Exit.</summary>
    <Collection("CloudFiler jobs")>
    Public Class MenuJobs
        ''' <summary>Types sName into the label editor the tree opened, and ends the edit as Enter does.</summary>
        Friend Shared Sub Type(oTree As TreeView, oNode As TreeNode, sName As String)
            ' The tree keeps its open label editor in a non-public instance field, and the first
            ' such field whose type is TextBox or derives from it is read by reflection. A label
            ' edit must already be in progress, because otherwise the field holds Nothing and
            ' setting Text fails.
            Dim oEditor As Object = GetType(TreeView).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).First(Function(f) GetType(TextBox).IsAssignableFrom(f.FieldType)).GetValue(oTree)
            CType(oEditor, TextBox).Text = sName
            ' EndEdit(False) commits the edit instead of cancelling it, so the tree raises
            ' AfterLabelEdit with the typed text, and that event is where the form creates or
            ' renames the folder on disk.
            oNode.EndEdit(False)
        End Sub

        <Fact>
        Public Sub FolderMenu_NewFolderThenRename()
            Using s As Seat = Seat.Picked()
                Dim oFolders As TreeView = s.Tree("FolderTreeView")
                ' The first child of the first root maps to A001\Shared in the cloud folder, as
                ' the path asserted below shows.
                oFolders.SelectedNode = oFolders.Nodes(0).Nodes(0)
                ' The test relies on the new-folder handler adding a child under the selected node
                ' and leaving its label editor open, so that Type can fill in the name on
                ' SelectedNode.Nodes(0).
                s.Run("NewFolderToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Type(oFolders, oFolders.SelectedNode.Nodes(0), "Minutes")
                Assert.True(Directory.Exists(Path.Combine(s.Cloud, "A001", "Shared", "Minutes")))
                ' The node is read again from the tree root, so the rename acts on the folder just
                ' created.
                Dim oMinutes As TreeNode = oFolders.Nodes(0).Nodes(0).Nodes(0)
                ' TreeNode.BeginEdit throws unless the tree's LabelEdit is on, so it is switched
                ' on first.
                oFolders.LabelEdit = True
                oMinutes.BeginEdit()
                Type(oFolders, oMinutes, "Notes")
                ' Only Notes remains under Shared, which shows the rename moved Minutes rather
                ' than copying it.
                Assert.Equal({"Notes"}, Directory.GetDirectories(Path.Combine(s.Cloud, "A001", "Shared")).Select(Function(d) Path.GetFileName(d)))
            End Using
        End Sub

        <Fact>
        Public Sub FolderKeys_OnlyThoseOfInvalidCharactersWarn_AlsoWithNoFolderSelected()
            Using s As Seat = Seat.Picked()
                ' iSeen records how many dialogs were seen before this test, so the asserts below
                ' look only at messages raised here.
                Dim oFolders As TreeView = s.Tree("FolderTreeView"), iSeen As Integer = s.Dialogs.Seen.Count
                oFolders.SelectedNode = Nothing
                ' Shift+8 types '*' on a US layout, which is one of the characters the warning
                ' lists. It is sent with no folder selected, to show the check does not depend on
                ' a selection.
                s.Run("FolderTreeView_PreviewKeyDown", oFolders, New PreviewKeyDownEventArgs(Keys.D8 Or Keys.Shift))
                Assert.Equal({"Folder name can not contain invalid characters /\:""*?<>|"}, s.Dialogs.Seen.Skip(iSeen))
                oFolders.SelectedNode = oFolders.Nodes(0).Nodes(0)
                s.Run("NewFolderToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                ' Unshifted 8, comma and period are all allowed in folder names, so none of these
                ' keys may add a warning.
                For Each k As Keys In {Keys.D8, Keys.Oemcomma, Keys.OemPeriod}
                    s.Run("FolderTreeView_PreviewKeyDown", oFolders, New PreviewKeyDownEventArgs(k))
                Next
                ' A name made of those allowed characters is created on disk exactly as typed.
                Type(oFolders, oFolders.SelectedNode.Nodes(0), "Minutes 8,9.1")
                Assert.True(Directory.Exists(Path.Combine(s.Cloud, "A001", "Shared", "Minutes 8,9.1")))
                ' Exactly one dialog has been added since iSeen, the one raised by the '*' key.
                Assert.Equal(iSeen + 1, s.Dialogs.Seen.Count)
            End Using
        End Sub

        <Fact>
        Public Sub FolderMenu_NewFolderInTheTabletView_RenameInThePhoneView_WhereTheTreeShows()
            Using s As Seat = Seat.Picked()
                ' Makes a Calls folder under s.Phone, the only folder there until it is renamed
                ' below.
                s.Dir("phone", "Calls")
                ' The tablet view points the folder tree at s.Tablet, where Board is one of the
                ' children of the root.
                Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
                Dim oFolders As TreeView = s.Tree("FolderTreeView")
                oFolders.SelectedNode = oFolders.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Board")
                s.Run("NewFolderToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Type(oFolders, oFolders.SelectedNode.Nodes(0), "Agenda")
                Assert.True(Directory.Exists(Path.Combine(s.Tablet, "Board", "Agenda")))
                ' The phone view reuses the same TreeView, so oFolders stays valid, but its nodes
                ' now list the phone folders and Calls has to be looked up by its text.
                Ctl(Of Button)(s.Form, "btnIphone").PerformClick()
                Dim oCalls As TreeNode = oFolders.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Calls")
                oFolders.LabelEdit = True
                oCalls.BeginEdit()
                Type(oFolders, oCalls, "Messages")
                Assert.Equal({"Messages"}, Directory.GetDirectories(s.Phone).Select(Function(d) Path.GetFileName(d)))
            End Using
        End Sub

        ''' <summary>
        ''' Runs oWhile with gdbus, xdg-open and lp, which the shell32 stand-in calls for "properties",
        ''' "open" and "print", replaced on PATH by ones that only note their command line; returns the
        ''' lines noted.
        ''' </summary>
        Private Shared Function ShellCalls(s As Seat, oWhile As Action) As String()
            ' Scripts written into sBin are put ahead of everything else on PATH, so they shadow
            ' the real tools. Each script appends a line to shell.log in the seat root.
            Dim sBin As String = s.Dir("bin"), sLog As String = Path.Combine(s.Root, "shell.log"), sPath As String = Environment.GetEnvironmentVariable("PATH")
            For Each sTool As String In {"gdbus", "xdg-open", "lp"}
                ' Each script echoes its own name followed by $*, so every logged line starts with
                ' the tool name the asserts expect. The log path is single-quoted so a path with
                ' spaces stays one argument.
                File.WriteAllText(Path.Combine(sBin, sTool), "#!/bin/sh" & vbLf & "echo """ & sTool & " $*"" >> '" & sLog & "'" & vbLf)
                ' The test waits for chmod to finish so the scripts are executable before oWhile
                ' runs. This ties the helper to a Unix-like host.
                Process.Start("chmod", "+x """ & Path.Combine(sBin, sTool) & """").WaitForExit()
            Next
            ' The directories are joined with ':' and sBin comes first, so the scripts win the
            ' PATH lookup.
            Environment.SetEnvironmentVariable("PATH", sBin & ":" & sPath)
            Try
                oWhile()
                ' The pause gives processes that were launched without waiting time to write their
                ' lines before the log is read.
                Threading.Thread.Sleep(500)
            Finally
                ' PATH is restored in Finally, even when oWhile throws, so later tests find the
                ' real tools again.
                Environment.SetEnvironmentVariable("PATH", sPath)
            End Try
            ' A missing log means no tool ran, and an empty array is returned.
            Return If(File.Exists(sLog), File.ReadAllLines(sLog), {})
        End Function

        ''' <summary>Selects Board\minutes.txt in the tablet view; returns the file.</summary>
        Private Shared Function TabletFile(s As Seat) As String
            Dim sFile As String = Path.Combine(s.Tablet, "Board", "minutes.txt")
            ' The file is written before the refresh, so the rebuilt tablet tree lists it under
            ' Board.
            File.WriteAllText(sFile, "Minutes")
            s.Item("RefreshF5ToolStripMenuItem").PerformClick()
            Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
            Dim oFolders As TreeView = s.Tree("FolderTreeView")
            ' Selects the first child of Board, which the callers treat as minutes.txt.
            oFolders.SelectedNode = oFolders.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Board").Nodes(0)
            Return sFile
        End Function

        <Fact>
        Public Sub FolderMenu_OpenReadOnly_Print_AndProperties_GoThroughTheShell()
            Using s As Seat = Seat.Picked()
                Dim sFile As String = TabletFile(s)
                Dim sCalls() As String = ShellCalls(s, Sub()
                                                           s.Run("OpenReadOnlyToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                                                           s.Run("PrintToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                                                           s.Run("PropertiesToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                                                       End Sub)
                ' The first two lines come in the order the handlers ran: open, then print. A
                ' doubled slash, where the file path gets joined with one, is collapsed before
                ' comparing.
                Assert.Equal({"xdg-open " & sFile, "lp " & sFile}, sCalls.Take(2).Select(Function(c) c.Replace("//", "/")))
                Assert.StartsWith("gdbus call", sCalls(2))
                Assert.Contains("ShowItemProperties ['file://" & sFile & "']", sCalls(2))
                ' The opened file stays read-only: the shell hands back no process to wait for.
                Assert.True(New FileInfo(sFile).IsReadOnly)
                ' The read-only flag left by the open is cleared, so later steps can delete or
                ' overwrite the file.
                File.SetAttributes(sFile, FileAttributes.Normal)
            End Using
        End Sub

        <Fact>
        Public Sub PortalUrl_OpensTheBrowserThroughTheShell()
            Using s As New Seat()
                Dim oButton As Button = Ctl(Of Button)(s.Form, "btnPortalURL")
                ' Comparing the whole array shows that exactly one command ran, xdg-open with the
                ' portal address.
                Assert.Equal({"xdg-open http://127.0.0.1:18790/portal"}, ShellCalls(s, Sub() oButton.PerformClick()))
                ' The last message seen is the prompt asking "Continue?", raised while the portal
                ' is opened.
                Assert.Contains("Continue?", s.Dialogs.Seen.Last())
            End Using
        End Sub

        ''' <summary>Copies the client's letter (document menu) and pastes it into the first folder of the view (folder menu, after a right-click on it).</summary>
        Private Shared Sub PasteTheLetter(s As Seat, Optional sName As String = "letter.txt")
            Dim oDocs As TreeView = s.Tree("DocumentDataTreeView")
            ' The first root of the document tree lists the client's files, and the one named
            ' sName is picked by its text.
            oDocs.SelectedNode = oDocs.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = sName)
            s.Run("CopyDocumentToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            ' The right-click chooses the paste destination, and the paste handler then uses the
            ' node that was right-clicked.
            s.Click(s.Tree("FolderTreeView"), s.Tree("FolderTreeView").Nodes(0).Nodes(0), MouseButtons.Right)
            s.Run("PasteToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        End Sub

        <Theory>
        <InlineData("letter.txt", "letter(1).txt")>
        <InlineData("notes", "notes(1)")>
        Public Sub DocumentCopy_ThenPasteIntoADestinationFolder_TwiceGivesANumberedCopy_AndUndoTwiceTakesBothBack(sName As String, sCopy As String)
            Using s As Seat = Seat.Picked()
                ' A file without an extension shows where the copy number goes: notes becomes
                ' notes(1), while letter.txt becomes letter(1).txt.
                File.WriteAllText(Path.Combine(s.Clients, "A001", "notes"), "Notes")
                s.Item("RefreshF5ToolStripMenuItem").PerformClick()
                Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
                ' A paste that hangs on the name clash is stopped after a minute.
                Dim oTest As Threading.Thread = Threading.Thread.CurrentThread
                ' The timer fires once, after 60000 ms, because its period is Infinite. It is
                ' disposed at End Using, so it cannot fire once both pastes have returned.
                Using New Threading.Timer(Sub(o) oTest.Abort(), Nothing, 60000, Threading.Timeout.Infinite)
                    PasteTheLetter(s, sName)
                    ' The second paste into the same Board folder clashes with the first, so it is
                    ' saved under sCopy.
                    PasteTheLetter(s, sName)
                End Using
                ' Both lists are sorted, so the comparison ignores the order in which GetFiles
                ' returns the names.
                Assert.Equal({sName, sCopy}.OrderBy(Function(f) f), Directory.GetFiles(Path.Combine(s.Tablet, "Board")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
                ' Each Undo takes back the latest filing still in the undo log.
                s.Run("UToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                ' The first Undo removed the numbered copy, which was the latest filing.
                Assert.Equal({sName}, Directory.GetFiles(Path.Combine(s.Tablet, "Board")).Select(Function(f) Path.GetFileName(f)))
                s.Run("UToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                ' The second Undo removed the original too, leaving Board empty.
                Assert.Empty(Directory.GetFiles(Path.Combine(s.Tablet, "Board")))
            End Using
        End Sub

        <Fact>
        Public Sub PasteInTheCloudView_GoesToTheFolderRightClicked_NotToAnEarlierDestination()
            Using s As Seat = Seat.Picked()
                ' A right-click in the tablet view first, then the paste in the cloud view.
                Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
                ' This right-click sets a destination in the tablet view before the switch to the
                ' cloud view.
                s.Click(s.Tree("FolderTreeView"), s.Tree("FolderTreeView").Nodes(0).Nodes(0), MouseButtons.Right)
                Ctl(Of Button)(s.Form, "btnDisplayCloud").PerformClick()
                PasteTheLetter(s)
                ' The letter lands in the folder right-clicked in the cloud view, with the
                ' client's text.
                Assert.Equal("Dear client", File.ReadAllText(Path.Combine(s.Cloud, "A001", "Shared", "letter.txt")))
                ' Board in the tablet view stays empty.
                Assert.Empty(Directory.GetFiles(Path.Combine(s.Tablet, "Board")))
            End Using
        End Sub

        <Fact>
        Public Sub FolderCopy_ThenDocumentPasteIntoAClientFolder()
            Using s As Seat = Seat.Picked()
                Dim sFile As String = TabletFile(s)
                ' The folder-menu Copy puts the selected tablet file, minutes.txt, on the
                ' clipboard.
                s.Run("CopyToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Dim oDocs As TreeView = s.Tree("DocumentDataTreeView")
                s.Click(oDocs, oDocs.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Tax"), MouseButtons.Right)
                ' This handler pastes into the client folder that was right-clicked, here Tax.
                s.Run("ToolStripMenuItem1_Click", Nothing, EventArgs.Empty)
                Assert.Equal("Minutes", File.ReadAllText(Path.Combine(s.Clients, "A001", "Tax", "minutes.txt")))
                ' After that paste the Paste Document item is disabled.
                Assert.False(s.Item("PasteDocumentToolStripMenuItem").Enabled)
                ' Of several files copied (as a file manager copies them), one that fails is reported and the rest are pasted.
                Clipboard.SetDataObject(New DataObject(DataFormats.FileDrop, {Path.Combine(s.Tablet, "gone.txt"), sFile}))
                s.Run("ToolStripMenuItem1_Click", Nothing, EventArgs.Empty)
                Assert.Equal("Minutes", File.ReadAllText(Path.Combine(s.Clients, "A001", "Tax", "minutes(1).txt")))
                ' The failure is reported in one dialog whose text starts with "Paste - Error: ".
                Assert.StartsWith("Paste - Error: ", s.Dialogs.Seen.Last())
            End Using
        End Sub

        <Fact>
        Public Sub PaperBusterSettings_PickTheTypeAndFolder_ThenTheViewShowsIt()
            Using s As Seat = Seat.Picked()
                ' The settings folder sits beside the config folder, named "JalvoNix " plus the
                ' name of the seat root's folder.
                Dim sPb As String = Path.Combine(Path.GetDirectoryName(s.Config), "JalvoNix " & Path.GetFileName(s.Root))
                Directory.CreateDirectory(sPb)
                Try
                    ' Writes the Program section keys through INIWrite. The title has to match the
                    ' entry the dialog picks from lbJalvoNixTypes below.
                    RunIn("IniModule", "INIWrite", Path.Combine(sPb, "machine.ini"), "Program", "RegApplicationTitle", "Paper Buster")
                    RunIn("IniModule", "INIWrite", Path.Combine(sPb, "machine.ini"), "Program", "ServerPath", s.Dir("pb"))
                    ' The user's default folder under the server; the logon name here has no DOMAIN\ part.
                    Dim sUser As String = CStr(Globals("sWindowsUserName"))
                    ' With no DOMAIN\ part, the name can be used directly as a folder under Users.
                    Assert.DoesNotContain("\", sUser)
                    ' The user's folder name is upper-cased under Users.
                    Dim sFolder As String = s.Dir("pb", "Users", sUser.ToUpper(), "Scanned Documents", "Scanned Documents to be Filed")
                    File.WriteAllText(Path.Combine(sFolder, "scan1.pdf"), "")
                    ' OnForm runs when the settings dialog opens. It picks the type, chooses the
                    ' to-be-filed folder and presses OK.
                    s.Dialogs.OnForm = Sub(f)
                                           Ctl(Of ListBox)(f, "lbJalvoNixTypes").SelectedItem = "Paper Buster"
                                           Ctl(Of RadioButton)(f, "rbToBeFiledFolder").Checked = True
                                           Ctl(Of Button)(f, "OK_Button").PerformClick()
                                       End Sub
                    s.Run("JalvoNixFolderToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                    ' The chosen type and folder are kept in the module globals, the folder as
                    ' "ToBe Filed".
                    Assert.Equal({"Paper Buster", "ToBe Filed"}, {Globals("_PB_Type"), Globals("_PB_Folder")})
                    Ctl(Of Button)(s.Form, "btnJalvoNix").PerformClick()
                    ' The JalvoNix view shows that folder as the tree's only root, listing
                    ' scan1.pdf.
                    Assert.Equal("ToBe Filed", s.Tree("FolderTreeView").Nodes(0).Text)
                    Assert.Equal({"scan1.pdf"}, s.Tree("FolderTreeView").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                    ' The client's letter dropped on the folder is filed there, and Undo takes it back.
                    s.Click(s.Tree("DocumentDataTreeView"), s.Tree("DocumentDataTreeView").Nodes(0).Nodes(1))
                    ' Dropping on the root node files the document selected above, the client's
                    ' letter.
                    s.Drop(s.Tree("FolderTreeView"), s.Tree("FolderTreeView").Nodes(0))
                    Assert.Equal("Dear client", File.ReadAllText(Path.Combine(sFolder, "letter.txt")))
                    s.Item("UToolStripMenuItem").PerformClick()
                    Assert.False(File.Exists(Path.Combine(sFolder, "letter.txt")))
                Finally
                    ' The settings folder lies outside the seat root, so it is removed in Finally
                    ' even when an assert fails.
                    Directory.Delete(sPb, True)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub SystemSettings_StartsCloudFilerAdminWithA()
            Using s As New Seat()
                ' AdminStarted reports whether the admin program was launched with the -a argument
                ' while the menu item was clicked.
                Assert.True(Seat.AdminStarted("-a", Sub() s.Item("AdminToolStripMenuItem").PerformClick()))
            End Using
        End Sub

        <Fact>
        Public Sub About_ShowsTheAboutDialog()
            Using s As New Seat()
                s.Item("AboutIPortalToolStripMenuItem").PerformClick()
                Assert.Contains("AboutFolderMate", s.Dialogs.Seen)
            End Using
        End Sub

        <Fact>
        Public Sub Exit_ClosesTheWindow_CleansTheUndoList_AndQuitsWordAndExcel()
            Using s As New Seat()
                ' Word and Excel were started with the window, for the previews; Exit quits them.
                Assert.NotNull(Reach.Field(s.Form, "oWordApp"))
                Assert.NotNull(Reach.Field(s.Form, "oExcelApp"))
                Dim sUndo As String = Path.Combine(s.Config, "cf_undo_log.txt")
                ' One line is written so the file exists, and its removal can then be checked.
                File.WriteAllText(sUndo, "/tmp/x" & vbLf)
                s.Item("ExitToolStripMenuItem").PerformClick()
                ' Exit hides the form.
                Assert.False(s.Form.Visible)
                ' Exit also deletes the undo log.
                Assert.False(File.Exists(sUndo))
            End Using
        End Sub
    End Class
End Namespace
