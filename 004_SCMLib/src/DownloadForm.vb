' Lets a user type or browse to a destination folder and starts a download through an SCMCCHClass
' object supplied by SetSCMObject. The commence handler copies the path into the shared
' _sDestinationPath field. It then calls CommencingDownload only if an object has been set, so
' SetSCMObject must run first for a click to do more than store the path. WriteMessage appends
' text to the display box.
Imports System.Windows.Forms
Public Class DownloadForm
    Private oScmObj As SCMCCHClass
    Private Sub ButtonCommence_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCommence.Click
        ' Only an exactly empty box is rejected, so a path of spaces passes. The error icon blinks
        ' and the handler returns before anything is stored or started.
        If TextBoxDestinationpath.Text = "" Then
            ErrorProviderNoPath.SetError(TextBoxDestinationpath, "Please enter the destination folder path!")
            ErrorProviderNoPath.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
            ErrorProviderNoPath.BlinkRate = 10
            Exit Sub
        End If

        _sDestinationPath = TextBoxDestinationpath.Text

        If oScmObj IsNot Nothing Then
            Try
                ProgressBar1.Style = ProgressBarStyle.Marquee
                ProgressBar1.Step = 100

                oScmObj.CommencingDownload()
            Catch ex As Exception
                ' Failures go to the console and a message box, and the bar stops animating.
                Console.WriteLine("error starting download proccess; error: " & ex.Message)
                ProgressBar1.Style = ProgressBarStyle.Blocks
                MessageBox.Show("Error starting download: " & ex.Message)
            End Try
        End If

    End Sub

    Private Sub ButtonBrowse_Click(sender As System.Object, e As System.EventArgs) Handles ButtonBrowse.Click
        Try
            Using folderBrowseDialog As New FolderBrowserDialog()
                folderBrowseDialog.Description = "Select destination folder"
                folderBrowseDialog.RootFolder = Environment.SpecialFolder.MyComputer
                folderBrowseDialog.ShowNewFolderButton = True

                ' Cancel leaves the text box as it was.
                If folderBrowseDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    TextBoxDestinationpath.Text = folderBrowseDialog.SelectedPath
                End If
            End Using

        Catch ex As Exception

        End Try

    End Sub
    Friend Sub SetSCMObject(inScmObj As SCMCCHClass)
        oScmObj = inScmObj
    End Sub

    ''' <summary>
    ''' AppendText adds no line break, so callers must include their own.
    ''' </summary>
    Friend Sub WriteMessage(intext As String)
        TextBoxDisplay.AppendText(intext)
    End Sub
End Class
