Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports CloudFiler

Namespace CloudFilerApp
    ''' <summary>Destination views, filing by drag, undo, and drops onto the client document tree.</summary>
    <Collection("CloudFiler jobs")>
    Public Class DestinationJobs
        ''' <summary>Clicks the client's letter, then drops it on a destination folder node.</summary>
        Private Shared Sub FileTheLetter(s As Seat, oTarget As TreeNode)
            s.Click(s.Tree("DocumentDataTreeView"), s.Tree("DocumentDataTreeView").Nodes(0).Nodes(1))
            s.Drop(s.Tree("FolderTreeView"), oTarget)
        End Sub

        <Fact>
        Public Sub Views_CloudTabletPhone_AndRefreshByButtonF5AndMenu()
            Using s As Seat = Seat.Picked()
                Dim oFolders As TreeView = s.Tree("FolderTreeView")
                Assert.Equal("A001", oFolders.Nodes(0).Text)
                Assert.Equal({"Shared"}, oFolders.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
                Assert.Equal({"Board"}, oFolders.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                Ctl(Of Button)(s.Form, "btnIphone").PerformClick()
                Assert.Equal(s.Phone & "/", oFolders.Nodes(0).Text)
                Ctl(Of Button)(s.Form, "btnDisplayCloud").PerformClick()
                s.Dir("cloud", "A001", "New")
                Ctl(Of Button)(s.Form, "btnRefresh").PerformClick()
                Assert.Contains("New", s.Tree("FolderTreeView").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                s.Dir("cloud", "A001", "Newer")
                s.Run("MainForm_KeyDown", Nothing, New KeyEventArgs(Keys.F5))
                Assert.Contains("Newer", s.Tree("FolderTreeView").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                s.Dir("cloud", "A001", "Newest")
                s.Item("RefreshF5ToolStripMenuItem").PerformClick()
                Assert.Contains("Newest", s.Tree("FolderTreeView").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            End Using
        End Sub

        <Fact>
        Public Sub FilingByDrag_CopiesIntoTheCloudFolder_ThenUndoRemovesIt()
            Using s As Seat = Seat.Picked()
                FileTheLetter(s, s.Tree("FolderTreeView").Nodes(0).Nodes(0))
                Dim sFiled As String = Path.Combine(s.Cloud, "A001", "Shared", "letter.txt")
                Assert.Equal("Dear client", File.ReadAllText(sFiled))
                Assert.Contains("Upload the selected file?", s.Dialogs.Seen)
                Assert.True(s.Item("UToolStripMenuItem").Enabled)
                s.Item("UToolStripMenuItem").PerformClick()
                Assert.False(File.Exists(sFiled))
            End Using
        End Sub

        <Fact>
        Public Sub DropOntoTheClientDocumentTree_CopiesTheClickedDestinationFile_ButNotOntoOneThatExists()
            Using s As Seat = Seat.Picked()
                File.WriteAllText(Path.Combine(s.Tablet, "Board", "minutes.txt"), "Minutes")
                s.Item("RefreshF5ToolStripMenuItem").PerformClick()
                Ctl(Of Button)(s.Form, "btnDisplayIpadView").PerformClick()
                Dim oBoard As TreeNode = s.Tree("FolderTreeView").Nodes(0).Nodes(0)
                oBoard.Expand()
                For i As Integer = 1 To 2
                    Dim oMinutes As TreeNode = oBoard.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "minutes.txt")
                    s.Click(s.Tree("FolderTreeView"), oMinutes)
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
                s.Run("UToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Assert.True(CBool(Globals("bUndoFileIsEmpty")))
                Assert.True(File.Exists(Path.Combine(s.Clients, "A001", "letter.txt")))
            End Using
        End Sub
    End Class
End Namespace
