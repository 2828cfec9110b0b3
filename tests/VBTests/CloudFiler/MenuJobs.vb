Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports CloudFiler

Namespace CloudFilerApp
    ''' <summary>The folder menu, About and Exit.</summary>
    <Collection("CloudFiler jobs")>
    Public Class MenuJobs
        <Fact>
        Public Sub About_ShowsTheAboutDialog()
            Using s As New Seat()
                s.Item("AboutIPortalToolStripMenuItem").PerformClick()
                Assert.Contains("AboutFolderMate", s.Dialogs.Seen)
            End Using
        End Sub

        <Fact>
        Public Sub Exit_ClosesTheWindow_AndCleansTheUndoList()
            Using s As New Seat()
                Dim sUndo As String = Path.Combine(s.Config, "cf_undo_log.txt")
                File.WriteAllText(sUndo, "/tmp/x" & vbLf)
                s.Item("ExitToolStripMenuItem").PerformClick()
                Assert.False(s.Form.Visible)
                Assert.False(File.Exists(sUndo))
            End Using
        End Sub
    End Class
End Namespace
