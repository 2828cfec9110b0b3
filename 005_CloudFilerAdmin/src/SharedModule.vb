' Holds the SharePoint site address, sign-in credentials and root folder paths as module-wide
' fields that start empty. It also checks whether the network is available and whether a named
' folder exists in a SharePoint client folder collection.
Imports Microsoft.SharePoint.Client

Module SharedModule

    Friend sSPSiteUri As String = ""
    Friend sSPUsername As String = ""
    Friend sSPPassword As String = ""
    Friend sSPRootFolder As String = ""
    Friend sSPUserCustomRootFolder As String = ""


    Friend Function CheckNetworkConnection() As Boolean
        Try
            If My.Computer.Network.IsAvailable Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Each folder's Name is compared with String.Equals, so the match is exact and case-sensitive.
    ''' An empty name returns False before any folder is enumerated.
    ''' </summary>
    Friend Function CheckFolderExist(ByVal inSPFolder As FolderCollection, ByVal inFolderToCheck As String) As Boolean
        Try
            If inSPFolder.Count < 0 Then Return False
            If inFolderToCheck = "" Then Return False

            For Each sExistingFolder As Folder In inSPFolder
                If sExistingFolder.Name.Equals(inFolderToCheck) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return False
    End Function
End Module
