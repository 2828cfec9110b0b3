Imports CloudFilerAdmin
Imports Xunit

Namespace SharePoint
    <Collection("Cloud Filer Admin")>
    Public Class AdminSharePoint
        <Fact>
        Public Sub EnableAndCustomLibraryOpenTheirFields_TestConnectsToTheSite_AMissingSiteIsNotConnected()
            ' Site sets SHAREPOINT_SITES_ROOT for as long as it lives, and both Site and the form
            ' are disposed when the test ends.
            Using oSite As New Site(), f As New Form1()
                ' Ticked as a user ticks them (a click).
                For Each oBox As Windows.Forms.CheckBox In {f.CheckBoxUseSP, f.CheckBoxSPUseCustomRootFolder}
                    ' OnClick is protected on Control, so it is reached by reflection. It raises
                    ' the click handling a user's click raises, which setting Checked alone would
                    ' not.
                    GetType(Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oBox, {EventArgs.Empty})
                Next
                Assert.True(f.TextBoxSiteURI.Enabled AndAlso f.TextBoxSPPassword.Enabled AndAlso f.TextBoxUseSPCustomFolder.Enabled)
                ' Both ticks must reach the form's own flags, iUseSP and iUseSPCustomFolder, as 1.
                Assert.Equal({1, 1}, {Admin.Field(f, "iUseSP"), Admin.Field(f, "iUseSPCustomFolder")})

                f.TextBoxSPUsername.Text = "filer"
                f.TextBoxSPPassword.Text = "secret"
                Using oDialogs As New Admin.Dialogs()
                    ' The address as typed, without its scheme, then a site that has no folder.
                    For Each sSite As String In {"127.0.0.1/sites/cf", "http://127.0.0.1/sites/none"}
                        f.TextBoxSiteURI.Text = sSite
                        Admin.Run(f, "ButtonSPTest_Click_1", Nothing, EventArgs.Empty)
                    Next
                    Assert.Equal({"Connect successfully to sharepoint", "Not connected to sharepoint - please check your internet connection and/or your sharepoint connection details"}, oDialogs.Seen)
                End Using
            End Using
        End Sub
    End Class
End Namespace
