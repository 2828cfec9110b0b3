Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports CloudFiler

Namespace CloudFilerApp
    ''' <summary>Destination views, filing by drag, undo, and drops onto the client document tree.</summary>
    <Collection("CloudFiler jobs")>
    Public Class DestinationJobs
        <Fact>
        Public Sub Views_CloudTabletPhone_AndRefreshByButtonF5AndMenu()
            ' Picked gives a window with A001 loaded; its folder tree holds Shared in the cloud
            ' view, Board in the tablet view, and the phone folder as root in the phone view.
            Using s As Seat = Seat.Picked()
                Dim oFolders As TreeView = s.Tree("FolderTreeView")
                Assert.Equal("A001", oFolders.Nodes(0).Text)
                Assert.Equal({"Shared"}, oFolders.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
                Assert.Equal({"Board"}, oFolders.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                Ctl(Of Button)(s.Form, "btnIphone").PerformClick()
                Assert.Equal(s.Phone & "/", oFolders.Nodes(0).Text)
                Ctl(Of Button)(s.Form, "btnDisplayCloud").PerformClick()
                ' A folder made after loading shows only after a refresh; each refresh route gets
                ' its own new folder, so a tree left over from the previous refresh can't pass the
                ' check.
                s.Dir("cloud", "A001", "New")
                Ctl(Of Button)(s.Form, "btnRefresh").PerformClick()
                Assert.Contains("New", s.Tree("FolderTreeView").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                s.Dir("cloud", "A001", "Newer")
                ' F5 is sent straight to the form's KeyDown handler, the second of the three
                ' refresh routes.
                s.Run("MainForm_KeyDown", Nothing, New KeyEventArgs(Keys.F5))
                Assert.Contains("Newer", s.Tree("FolderTreeView").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                s.Dir("cloud", "A001", "Newest")
                s.Item("RefreshF5ToolStripMenuItem").PerformClick()
                Assert.Contains("Newest", s.Tree("FolderTreeView").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            End Using
        End Sub

        ''' <summary>
        ''' A real mouse drag on the X display (xdotool) of oNode onto oTarget, the node clicked first
        ''' when bClick, until sFiled exists; then the mouse goes back over the tree dragged from.
        ''' </summary>
        Private Shared Sub Drag(s As Seat, oTree As TreeView, oNode As TreeNode, oTargetTree As TreeView, oTarget As TreeNode, sFiled As String, bClick As Boolean)
            ' The window is moved to the screen origin and activated so PointToScreen gives the
            ' spots xdotool's pointer will actually reach; DoEvents lets the move and activation
            ' take effect before the points are read.
            s.Form.Location = New Drawing.Point(0, 0)
            s.Form.Activate()
            Application.DoEvents()
            ' Four pixels into each node's bounds lands the pointer on the node itself rather than
            ' its edge.
            Dim a As Drawing.Point = oTree.PointToScreen(New Drawing.Point(oNode.Bounds.X + 4, oNode.Bounds.Y + 4))
            Dim b As Drawing.Point = oTargetTree.PointToScreen(New Drawing.Point(oTarget.Bounds.X + 4, oTarget.Bounds.Y + 4))
            ' Ten steps from a to b using integer division: with a.X 100 and b.X 300, step 5 is at
            ' 100 + 200*5\10 = 200, and step 10 ends exactly on b.
            Dim sMoves As String = String.Join(" ", Enumerable.Range(1, 10).Select(Function(i) String.Format("mousemove {0} {1} sleep 0.05", a.X + (b.X - a.X) * i \ 10, a.Y + (b.Y - a.Y) * i \ 10)))
            ' Press on the node and drag it slowly enough for the drag to begin before the release.
            Dim t As Date = Now
            ' Slots: {0},{1} the start, {4} the optional click, {3} a 12-pixel nudge after the
            ' press that starts the drag, {2} the ten steps, then the release; the process runs
            ' while this thread pumps messages below.
            Dim oMouse As Process = Process.Start("xdotool", String.Format("sleep 0.3 mousemove {0} {1} {4} sleep 1 mousedown 1 sleep 0.2 mousemove {3} {1} sleep 1.5 {2} sleep 1 mouseup 1", a.X, a.Y, sMoves, a.X + 12, If(bClick, "click 1", "")))
            ' Should the release still come first, the drag waits for another: press and release again.
            Using oLate As New Threading.Timer(Sub(o) If Not File.Exists(sFiled) Then Process.Start("xdotool", "mousedown 1 mouseup 1"), Nothing, 12000, Threading.Timeout.Infinite)
                ' Drag and drop runs on this thread, so it must keep pumping messages while
                ' waiting; the wait gives up 15 s after the mouse was started.
                Do While Not File.Exists(sFiled) AndAlso Now < t.AddSeconds(15)
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop
            End Using
            ' Waiting for xdotool to exit keeps its last mouseup from landing in whatever the test
            ' does next.
            oMouse.WaitForExit()
            ' Two moves, first away and then just above the start, so the pointer really changes
            ' position before it rests over the source tree.
            Admin.Reach.Xdotool(String.Format("mousemove {0} {1} sleep 0.3 mousemove {2} {3}", a.X + 40, a.Y + 30, a.X, a.Y - 10))
        End Sub

        <Fact>
        Public Sub FilingByDrag_CopiesIntoTheCloudFolder_ThenUndoRemovesIt()
            Using s As Seat = Seat.Picked()
                ' From the client's letter, clicked first, to the cloud folder.
                Dim sFiled As String = Path.Combine(s.Cloud, "A001", "Shared", "letter.txt")
                ' Nodes(0).Nodes(1) is the letter and the cloud root's first child is Shared;
                ' bClick True clicks the letter before the drag.
                Drag(s, s.Tree("DocumentDataTreeView"), s.Tree("DocumentDataTreeView").Nodes(0).Nodes(1), s.Tree("FolderTreeView"), s.Tree("FolderTreeView").Nodes(0).Nodes(0), sFiled, True)
                Assert.Equal("Dear client", File.ReadAllText(sFiled))
                Assert.Contains("Upload the selected file?", s.Dialogs.Seen)
                ' After a filing the Undo item is enabled, and clicking it must delete the copied
                ' file.
                Assert.True(s.Item("UToolStripMenuItem").Enabled)
                s.Item("UToolStripMenuItem").PerformClick()
                Assert.False(File.Exists(sFiled))
            End Using
        End Sub

        <Fact>
        Public Sub FilingByDrag_OfAFileNotClickedFirst_FilesTheFileDragged_BothWays_AndTheWindowStaysUp()
            Dim oErrors As New List(Of Exception)
            ' UI-thread exceptions are collected rather than shown, so the test can assert there
            ' were none; the handler is removed in Finally so later tests keep the default
            ' handling.
            Dim oOnError As New Threading.ThreadExceptionEventHandler(Sub(o, e) oErrors.Add(e.Exception))
            AddHandler Application.ThreadException, oOnError
            Try
                Using s As Seat = Seat.Picked()
                    File.WriteAllText(Path.Combine(s.Tablet, "Board", "minutes.txt"), "Minutes")
                    Dim oDocs As TreeView = s.Tree("DocumentDataTreeView"), oFolders As TreeView = s.Tree("FolderTreeView")
                    ' The client's root folder was the last click; the letter is dragged to the cloud folder.
                    s.Click(oDocs, oDocs.Nodes(0))
                    Drag(s, oDocs, oDocs.Nodes(0).Nodes(1), oFolders, oFolders.Nodes(0).Nodes(0), Path.Combine(s.Cloud, "A001", "Shared", "letter.txt"), False)
                    ' Only letter.txt may appear in Shared; the whole root folder the click was on
                    ' must not be copied.
                    Assert.Equal({"letter.txt"}, Directory.GetFileSystemEntries(Path.Combine(s.Cloud, "A001", "Shared")).Select(Function(f) Path.GetFileName(f)))

                    ' The letter was the last click; the tablet's minutes are dragged onto the client's folder Tax.
                    Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
                    ' Board is expanded so its first child, minutes.txt, has bounds on screen for
                    ' the drag to start from.
                    oFolders.Nodes(0).Nodes(0).Expand()
                    s.Click(oDocs, oDocs.Nodes(0).Nodes(1))
                    ' This time the drag goes from the folder tree onto the client's Tax folder in
                    ' the document tree.
                    Drag(s, oFolders, oFolders.Nodes(0).Nodes(0).Nodes(0), oDocs, oDocs.Nodes(0).Nodes(0), Path.Combine(s.Clients, "A001", "Tax", "minutes.txt"), False)
                    Assert.Equal("Minutes", File.ReadAllText(Path.Combine(s.Clients, "A001", "Tax", "minutes.txt")))
                    Assert.Empty(oErrors)
                    Assert.True(s.Form.Visible)
                End Using
            Finally
                RemoveHandler Application.ThreadException, oOnError
            End Try
        End Sub

        <Fact>
        Public Sub DropOntoTheClientDocumentTree_CopiesTheClickedDestinationFile_ButNotOntoOneThatExists()
            Using s As Seat = Seat.Picked()
                File.WriteAllText(Path.Combine(s.Tablet, "Board", "minutes.txt"), "Minutes")
                ' A refresh makes minutes.txt, written after loading, appear under Board.
                s.Item("RefreshF5ToolStripMenuItem").PerformClick()
                Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
                Dim oBoard As TreeNode = s.Tree("FolderTreeView").Nodes(0).Nodes(0)
                oBoard.Expand()
                For i As Integer = 1 To 2
                    ' The node is looked up again on each pass, because a drop may rebuild the
                    ' trees and leave the old node stale.
                    Dim oMinutes As TreeNode = oBoard.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "minutes.txt")
                    s.Click(s.Tree("FolderTreeView"), oMinutes)
                    ' Dropped on the client's root, so the copy goes to A001 itself; the first
                    ' pass creates it and the second finds it already there.
                    s.Drop(s.Tree("DocumentDataTreeView"), s.Tree("DocumentDataTreeView").Nodes(0))
                Next
                Assert.Equal("Minutes", File.ReadAllText(Path.Combine(s.Clients, "A001", "minutes.txt")))
                ' The second drop finds the file there: the copy refuses it and says so.
                Assert.Contains(s.Dialogs.Seen, Function(m) m.Contains("exists"))
            End Using
        End Sub

        <Fact>
        Public Sub UndoWithAnEmptyLog_DeletesNothing()
            Using s As Seat = Seat.Picked()
                ' Undo is run before any filing, so the log has nothing to take back.
                s.Run("UToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Assert.True(CBool(Globals("bUndoFileIsEmpty")))
                Assert.True(File.Exists(Path.Combine(s.Clients, "A001", "letter.txt")))
            End Using
        End Sub
    End Class
End Namespace
