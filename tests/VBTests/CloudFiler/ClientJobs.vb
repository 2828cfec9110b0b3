Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Namespace CloudFilerApp
    <Collection("CloudFiler jobs")>
    Public Class ClientJobs
        <Fact>
        Public Sub MainWindow_SetUpFromTheAdminsConfigIniAndSettingsDatabase()
            Using s As New Seat()
                s.Dir("clients", "A001", "Tax")
                Assert.True(s.Form.Visible)
                Assert.Equal(s.Cloud, Globals("sCloudPortalPath"))
                Assert.Equal("Directory Structure", Globals("sIntegrationType"))
            End Using
        End Sub
    End Class
End Namespace
