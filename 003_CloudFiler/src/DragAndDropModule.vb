Imports System.IO

Module DragAndDropModule


    Friend Sub DropCopyFile(ByVal inSelectedFileToCopy As String, _
                            ByVal inDestinationFullPath As String, _
                            ByVal inDestinationRootpath As String)
        Const THIS_PROCEDURE_NAME As String = "DropCopyFile"
        ' Every failure, including the missing-file exception thrown below, ends in the message
        ' box here; callers never see an exception.
        Try

            'check if the file exist
            If Not IO.File.Exists(inSelectedFileToCopy) Then

                ' Logged first, since the throw below only reaches the message box.
                writeReport(THIS_PROCEDURE_NAME & " - " & "Error: There is a problem with the file you trying to upload " & _
                                "Please make sure the file exists and you have access to it and try again", -1)
                Throw New System.Exception("There is a problem with the file you trying to upload" & vbCrLf & _
                                "Please make sure the file exists and you have access to it and try again")
            End If
            ' CopyTo without overwrite throws if the same name already exists there.
            Dim ff As New IO.FileInfo(inSelectedFileToCopy)

            'check if the destination directory exist
            If IO.Directory.Exists(CheckDirectory(inDestinationRootpath)) Then
                'make the copy
                ff.CopyTo(CheckDirectory(inDestinationFullPath) & ff.Name)
            Else
                'can't do copy because the folder for the company is missing
                'or CloudFiler.exe cant see the server
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

End Module
