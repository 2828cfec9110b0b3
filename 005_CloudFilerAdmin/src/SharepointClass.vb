' Mirrors local folder paths into the "Documents" library of a SharePoint site through the client
' object model, and uploads local files into the matching remote folder. Every method works
' through one shared ClientContext field. The upload, create and rename methods return False while
' it is Nothing. The validate and list methods call ConnectToSharepoint to set it first. Folder
' methods split a local path on backslash and slash and walk the segments down from the library
' root, testing each level with SharedModule.CheckFolderExist against the child folders loaded for
' the level above. UploadDocument first calls CheckAndCreateFolder for the file's directory, then
' adds the file, trying numbered names such as name(1).ext when a file of the same name is in the
' way.
Imports Microsoft.SharePoint.Client
Imports SP = Microsoft.SharePoint.Client

Partial Public Class SharepointClass
    ''' <summary>
    ''' The single client context that every query in this class runs through; each method loads
    ''' objects on it and then calls ExecuteQuery before reading them.
    ''' </summary>
    Private _oClientContext As ClientContext
    ''' <summary>
    ''' Reassigned from the context at the start of each remote walk, so it always refers to the
    ''' current context's web.
    ''' </summary>
    Private _oClientWeb As Web
    Private _oClientHelper As SHAREPOINTWRAPPER.MsOnlineClaimsHelper
    Private _oFormAuthInfo As FormsAuthenticationLoginInfo
    ''' <summary>
    ''' Backing value for ISCONNECTED; it starts False.
    ''' </summary>
    Private _ConnectToSharePoint As Boolean = False

    ''' <summary>
    ''' Prefix placed in front of the library's server-relative URL when folders are looked up and
    ''' when large files are saved.
    ''' </summary>
    Private sSPSiteURI As String
    Private sSiteUname As String
    Private sSitePassword As String

    ''' <summary>
    ''' Reports the flag only; it does not look at whether the client context is set.
    ''' </summary>
    ReadOnly Property ISCONNECTED As Boolean
        Get
            Return _ConnectToSharePoint
        End Get
    End Property

    ''' <summary>
    ''' Uploads one local file into the library folder that mirrors its local directory. Files
    ''' larger than the threshold are streamed with SaveBinaryDirect. Smaller files are added from
    ''' memory with Files.Add, within at most three passes of an outer retry loop. Returns True only
    ''' when a success path has set cError to "SP200".
    ''' </summary>
    Friend Function UploadDocument(inSourceFile As String, Optional inFileToRoot As Boolean = False, Optional inSupressFolderCreation As Boolean = False) As Boolean
        '========================================================
        'Function Name : UploadDocument()
        'Description   : This function will upload document(s) to document library
        '========================================================
        Dim cError As String = ""
        ' bKeepTrying ends the outer loop once a path succeeds or gives up. nTries counts the
        ' passes, starting at 1.
        Dim bKeepTrying As Boolean = True
        Dim nTries As Integer = 1
        Dim FICI As FileCreationInformation
        Dim oFile As File = Nothing
        Dim oTargetFolder As Microsoft.SharePoint.Client.Folder = Nothing

        Try
            ' Only the message is recorded here; the work goes on, and CheckAndCreateFolder below
            ' returns False for the same missing context, so nothing is uploaded.
            If _oClientContext Is Nothing Then
                MsgBox("Client Context is not initialized", MsgBoxStyle.Critical, "Object not initialized")
                cError = "Client Context is not initialized"
            End If
            If Not System.IO.File.Exists(inSourceFile) Then
                MsgBox("There is problem with document you are trying to upload", MsgBoxStyle.Critical, "Document error")
                cError = "There is problem with document you are trying to upload"
            End If

            Dim inFolderPath As String
            Dim infilename As String
            Dim finfo As System.IO.FileInfo = New System.IO.FileInfo(inSourceFile)  'usage: is to get folder URI

            ' Removing the file name leaves the directory with its trailing separator, e.g.
            ' "C:\Data\A\report.pdf" gives "C:\Data\A\" and the name "report.pdf".
            inFolderPath = inSourceFile 'split string to get folder uri
            inFolderPath = Replace(inFolderPath, finfo.Name, "") 'split string to get folder uri
            infilename = finfo.Name

            Try

                ' Folder creation must succeed before any upload is tried; on False the method
                ' falls through and returns False.
                If CheckAndCreateFolder(inFolderPath) = True Then
                    Try
                        Dim oDocumentList As SP.List
                        _oClientWeb = _oClientContext.Web
                        oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                        _oClientContext.Load(oDocumentList.RootFolder)
                        _oClientContext.ExecuteQuery()
                        ' The local directory text goes into the URL as it stands, so its
                        ' segments, drive part included, match the folders CheckAndCreateFolder
                        ' built from the same string.
                        oTargetFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + "/" + inFolderPath)
                        Console.WriteLine(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + "/" + inFolderPath)
                        _oClientContext.Load(oTargetFolder)
                        _oClientContext.ExecuteQuery()

                        'Start Uploading file
                        If Not oTargetFolder Is Nothing Then
                            FICI = New FileCreationInformation
                            ' The whole file is read into memory here for the Files.Add path,
                            ' before the size decides which path is used.
                            FICI.Content = System.IO.File.ReadAllBytes(inSourceFile)
                            ' Only the file name is set, so Files.Add places the file relative to
                            ' oTargetFolder.
                            FICI.Url = finfo.Name

                            While bKeepTrying = True
                                ' Allows passes 1, 2 and 3; the fourth pass logs and leaves the
                                ' loop.
                                If nTries < 4 Then
                                    Try
                                        If finfo.Length > 3145728 Then ' if file is more than 3 MB then upload as below...

                                            ' The large-file branch always ends the outer loop
                                            ' with bKeepTrying False, either as "SP200" or as
                                            ' "SP400".
                                            Try
                                                ' The stream is opened for reading only and shares
                                                ' the file with other programs.
                                                Using fileStream As IO.FileStream = New IO.FileStream(inSourceFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

                                                    Dim bLoopFlag As Boolean = True
                                                    Dim nTriesCount As Integer = 0
                                                    ' Each failed save moves on to the next numbered
                                                    ' name. nTriesCount 0 means the file's own name, 1
                                                    ' gives name(1).ext, 2 gives name(2).ext, and so on.
                                                    ' The loop stops when a save succeeds, or when a save
                                                    ' fails and no remote file holds that name.
                                                    While bLoopFlag

                                                        Try
                                                            If nTriesCount = 0 Then
                                                                ' Overwrite is False, so an existing file of that
                                                                ' name makes the save throw instead of being
                                                                ' replaced, which drives the numbering below.
                                                                SP.File.SaveBinaryDirect(_oClientContext, sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + "/" + inFolderPath + finfo.Name, fileStream, False)
                                                                bLoopFlag = False
                                                            Else
                                                                ' Split(".")(0) keeps the text before the first dot
                                                                ' while Extension keeps only the last one, so
                                                                ' "a.b.pdf" is tried next as "a(1).pdf".
                                                                SP.File.SaveBinaryDirect(_oClientContext, sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + "/" + inFolderPath + finfo.Name.Split(".")(0) + "(" + CStr(nTriesCount) + ")" + finfo.Extension, fileStream, False)
                                                                bLoopFlag = False
                                                            End If
                                                        Catch exLarge As Exception
                                                            ' If no remote file holds the name just tried, the
                                                            ' failure is not a name clash; the rethrow leaves
                                                            ' the naming loop and the handler below records
                                                            ' "SP400".
                                                            If Not RemoteFileExists(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + "/" + inFolderPath + If(nTriesCount = 0, finfo.Name, finfo.Name.Split(".")(0) + "(" + CStr(nTriesCount) + ")" + finfo.Extension)) Then Throw
                                                            bLoopFlag = True
                                                            nTriesCount = nTriesCount + 1
                                                            ' A failed save may have read part of the stream, so
                                                            ' it is rewound to send the full content under the
                                                            ' next name.
                                                            fileStream.Position = 0
                                                        End Try

                                                    End While
                                                End Using
                                                ' Reached only when the naming loop ended with a
                                                ' successful save.
                                                cError = "SP200"
                                                bKeepTrying = False
                                                ' Continue While re-tests bKeepTrying, now False, so
                                                ' the loop ends without reaching the Files.Add path
                                                ' or the nTries increment.
                                                Continue While
                                            Catch exLarge As Exception
                                                cError = "SP400 - Bad file or File exceed number allowed size"
                                                bKeepTrying = False
                                                Continue While
                                            End Try
                                        End If
                                        ' Only files at or under the threshold reach this point;
                                        ' the library root is reloaded before the add.
                                        oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                                        _oClientContext.Load(oDocumentList.RootFolder)
                                        _oClientContext.ExecuteQuery()
                                        ' FileCreationInformation does not overwrite by default,
                                        ' so a file already present raises a ServerException that
                                        ' is handled below.
                                        oFile = oTargetFolder.Files.Add(FICI)
                                        _oClientContext.Load(oFile)
                                        _oClientContext.ExecuteQuery()
                                        If Not oFile Is Nothing Then
                                            bKeepTrying = False
                                            cError = "SP200"
                                        End If

                                    Catch ex As SP.ServerException

                                        Dim bLoopFlag As Boolean = True
                                        Dim nTriesCount As Integer = 1
                                        ' Numbered names are tried only for this one server error
                                        ' code; any other ServerException just records its message
                                        ' and lets the outer loop make another pass.
                                        If ex.ServerErrorCode = -2130575257 Then
                                            While bLoopFlag
                                                Try
                                                    ' Numbering starts at 1 here because the plain name
                                                    ' has already failed, e.g. report.pdf is tried as
                                                    ' report(1).pdf, then report(2).pdf.
                                                    FICI.Url = finfo.Name.Split(".")(0) + "(" + CStr(nTriesCount) + ")" + finfo.Extension
                                                    oFile = oTargetFolder.Files.Add(FICI)
                                                    _oClientContext.Load(oFile)
                                                    _oClientContext.ExecuteQuery()
                                                    If Not oFile Is Nothing Then
                                                        bKeepTrying = False
                                                    End If
                                                    bLoopFlag = False
                                                    cError = "SP200"
                                                Catch exLoop As Exception
                                                    ' This path has no site prefix, unlike the one at
                                                    ' 100. If no file exists under the tried name, the
                                                    ' rethrow skips the sibling handler below and
                                                    ' reaches the handlers around the whole upload,
                                                    ' which log it and end all retries with False.
                                                    If Not RemoteFileExists(oTargetFolder.ServerRelativeUrl + "/" + FICI.Url) Then Throw
                                                    bLoopFlag = True
                                                    nTriesCount = nTriesCount + 1
                                                End Try

                                            End While
                                        Else
                                            ' The message replaces cError, and the outer loop
                                            ' tries again while passes remain.
                                            cError = ex.Message()
                                        End If

                                    Catch ex As Exception
                                        ' Any other failure is recorded the same way and retried
                                        ' on the next pass.
                                        cError = ex.Message
                                    End Try
                                Else
                                    ' Reached on the fourth pass, after three passes that did not
                                    ' succeed.
                                    Console.WriteLine("Sharepoint - Cannot upload file(s), please try again later ... #" & nTries, EventLogEntryType.Error, 12009)
                                    Exit While
                                End If
                                nTries = nTries + 1
                            End While
                        End If
                        oTargetFolder = Nothing

                    Catch exSP As SP.ServerException
                        ' An error escaping the retry loop lands here; cError keeps its last
                        ' value, so the result is False unless "SP200" was already set.
                        Console.WriteLine("Sharepoint - Cannot create folder, please try again later ... error: " + exSP.Message, EventLogEntryType.Error, 12009)
                        oTargetFolder = Nothing
                    Catch ex As Exception
                        Console.WriteLine("General sharepoint - error: " + ex.Message, EventLogEntryType.Error, 12009)
                        oTargetFolder = Nothing
                    End Try
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' The last recorded cError is printed before the exception message.
            Console.WriteLine(cError)
            Console.WriteLine("Sharepoint - UploadDocument error..." + ex.Message, EventLogEntryType.Error, 12005)
        End Try
        ' The result rests only on cError; every error text, including an empty one, gives False.
        Return cError = "SP200"
    End Function

    ''' <summary>
    ''' Makes sure the library holds a chain of folders matching each non-empty segment of a local
    ''' directory path, creating the missing ones, and returns True when the walk completes. A
    ''' missing context, a missing local directory or any caught error returns False.
    ''' </summary>
    Friend Function CheckAndCreateFolder(inFolderFullpath As String) As Boolean
        '========================================================
        'Function Name : CheckAndCreateFolder()
        'Description   : This function will check and create all missing folder(s) at remote server
        '========================================================
        Dim oTargetFolder As Microsoft.SharePoint.Client.Folder = Nothing
        Dim oNewFolderColl As FolderCollection
        Dim sFolderPath As String = inFolderFullpath

        Try
            If _oClientContext Is Nothing Then
                MsgBox("Client Context is not initialized", MsgBoxStyle.Critical, "Object not initialized")
                Console.WriteLine("Sharepoint - CheckAndCreateFolder error... Client Context is not initialized", EventLogEntryType.Error, 12007)
                Return False
            End If
            ' The directory must exist locally, so remote folders are only created for paths that
            ' are present on this machine.
            If Not System.IO.Directory.Exists(inFolderFullpath) Then
                MsgBox("Folder no longer exists, please verify if the folder exists and try again", MsgBoxStyle.Critical, "Folder missing")
                Console.WriteLine("Sharepoint - Folder no longer exists, please verify if the folder exists and try again", EventLogEntryType.Error, 12008)
                Return False
            End If

            Dim finfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(inFolderFullpath)
            Dim oDocumentList As SP.List

            Try
                _oClientWeb = _oClientContext.Web
                oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                ' The walk begins with the top-level folders of the library's root folder.
                oNewFolderColl = oDocumentList.RootFolder.Folders
                _oClientContext.Load(oNewFolderColl)
                _oClientContext.ExecuteQuery()

                Dim sSubPath As String = ""
                ' Empty segments from leading, doubled or trailing separators are skipped, e.g.
                ' "C:\Data\A\" walks "C:", "Data" and "A".
                For Each sFolderItem As String In sFolderPath.Split(aSplitParameters, StringSplitOptions.None)
                    If Not sFolderItem.Equals("") Then
                        ' sSubPath grows with each segment, "/C:" then "/C:/Data", whether that
                        ' level was found or created.
                        sSubPath = sSubPath + "/" + sFolderItem
                        ' The name is tested against oNewFolderColl, the loaded children of the
                        ' level reached so far.
                        If SharedModule.CheckFolderExist(oNewFolderColl, sFolderItem) Then
                            ' folder is exist ... then proceed to next folder level
                            oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                            _oClientContext.Load(oDocumentList.RootFolder)
                            _oClientContext.ExecuteQuery()
                            ' The URL is built from the library root and every segment walked so far.
                            oTargetFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + sSubPath)
                            Console.WriteLine(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + sSubPath)
                            oNewFolderColl = oTargetFolder.Folders
                            _oClientContext.Load(oTargetFolder)
                            _oClientContext.Load(oNewFolderColl)
                            _oClientContext.ExecuteQuery()
                        Else
                            ' folder is missing then proceed to create folder
                            If oTargetFolder Is Nothing Then
                                ' oTargetFolder is still Nothing only while no level has been
                                ' reached, so the first missing folder is added at the library
                                ' root; after that, each new folder goes under the last folder
                                ' reached or made.
                                oTargetFolder = oNewFolderColl.Add(sFolderItem)
                            Else
                                oTargetFolder = oTargetFolder.Folders.Add(sFolderItem)
                            End If
                            ' oNewFolderColl is not reloaded after a creation, so a later segment
                            ' whose name is not in that older collection is created beneath the
                            ' folder just made.
                            _oClientContext.ExecuteQuery()
                            Continue For
                        End If
                    End If
                Next
                oTargetFolder = Nothing
                ' A missing context, a missing local directory or any caught error returns False.
                Return True

            Catch exSP As SP.ServerException
                Console.WriteLine("Sharepoint - Cannot create folder, please try again later ... error: " + exSP.Message, EventLogEntryType.Error, 12009)
                oTargetFolder = Nothing
                Return False
            Catch ex As Exception
                Console.WriteLine("General sharepoint - error: " + ex.Message, EventLogEntryType.Error, 12009)
                oTargetFolder = Nothing
                Return False
            End Try

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Console.WriteLine("Sharepoint - CheckAndCreateFolder error..." + ex.Message, EventLogEntryType.Error, 12006)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Walks the original path segment by segment through the library in the same way as
    ''' CheckAndCreateFolder, creating each missing level. Returns False only for a missing context
    ''' or an error caught by the outer handler; an error caught inside the walk is logged and still
    ''' ends in True.
    ''' </summary>
    Friend Function RenameFolder(inOrgiginalFolderFullpath As String, inRenamedFolderFullpath As String) As Boolean
        '========================================================
        'Function Name : RenameFolder()
        'Description   : This function will rename folder(s) at remote server
        '========================================================
        Dim oTargetFolder As Microsoft.SharePoint.Client.Folder = Nothing
        Dim oNewFolderColl As FolderCollection
        Dim sFolderPath As String = inOrgiginalFolderFullpath
        Dim sFolderRenamePath As String = inRenamedFolderFullpath
        ' Counts the existing levels passed on the walk.
        Dim nCount As Integer = 0

        Try
            If _oClientContext Is Nothing Then
                MsgBox("Client Context is not initialized", MsgBoxStyle.Critical, "Object not initialized")
                Console.WriteLine("Sharepoint - CheckAndCreateFolder error... Client Context is not initialized", EventLogEntryType.Error, 12007)
                Return False
            End If

            ' No local existence check is made here, unlike CheckAndCreateFolder.
            Dim finfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(sFolderRenamePath)
            Dim oDocumentList As SP.List

            Try
                _oClientWeb = _oClientContext.Web
                oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                oNewFolderColl = oDocumentList.RootFolder.Folders
                _oClientContext.Load(oNewFolderColl)
                _oClientContext.ExecuteQuery()

                ' Both paths are split with the same separators, and the walk below goes over the
                ' original path's segments.
                Dim aFolderPath As String() = sFolderPath.Split(aSplitParameters, StringSplitOptions.None)
                Dim aFolderPathRename As String() = sFolderRenamePath.Split(aSplitParameters, StringSplitOptions.None)

                Dim sSubPath As String = ""
                For Each sFolderItem As String In aFolderPath
                    If Not sFolderItem.Equals("") Then
                        sSubPath = sSubPath + "/" + sFolderItem
                        If SharedModule.CheckFolderExist(oNewFolderColl, sFolderItem) Then
                            ' folder is exist ... then proceed to next folder level
                            oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                            _oClientContext.Load(oDocumentList.RootFolder)
                            _oClientContext.ExecuteQuery()
                            oTargetFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + sSubPath)

                            Try
                                If nCount < aFolderPath.Length Then
                                End If
                            Catch ex As Exception

                            End Try

                            oNewFolderColl = oTargetFolder.Folders
                            _oClientContext.Load(oTargetFolder)
                            _oClientContext.Load(oNewFolderColl)
                            _oClientContext.ExecuteQuery()
                            nCount = nCount + 1
                        Else
                            ' folder is missing then proceed to create folder
                            If oTargetFolder Is Nothing Then
                                ' At the first missing level oTargetFolder is still Nothing, so
                                ' the folder is added at the library root; later ones go under the
                                ' folder reached last.
                                oTargetFolder = oNewFolderColl.Add(sFolderItem)
                            Else
                                oTargetFolder = oTargetFolder.Folders.Add(sFolderItem)
                            End If
                            _oClientContext.ExecuteQuery()
                            Continue For
                        End If
                    End If
                Next
                oTargetFolder = Nothing
                Return True

            Catch exSP As SP.ServerException
                Console.WriteLine("Sharepoint - Cannot create folder, please try again later ... error: " + exSP.Message, EventLogEntryType.Error, 12009)
                oTargetFolder = Nothing
            Catch ex As Exception
                Console.WriteLine("General sharepoint - error: " + ex.Message, EventLogEntryType.Error, 12009)
                oTargetFolder = Nothing
            End Try

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Console.WriteLine("Sharepoint - CheckAndCreateFolder error..." + ex.Message, EventLogEntryType.Error, 12006)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when every non-empty segment of the path is found level by level under the
    ''' library root. Stops at the first missing level. Connects first when no context is set.
    ''' </summary>
    Friend Function ValidateFolderOnRemoteServer(inFolderpath As String) As Boolean
        '========================================================
        'Function Name : ValidateFolderOnRemoteServer()
        'Description   : This function will validate if the given folder exist at remote server
        '                Returns True | False
        '========================================================
        Dim oTargetFolder As Microsoft.SharePoint.Client.Folder = Nothing
        Dim oNewFolderColl As FolderCollection
        Dim sFolderPath As String = inFolderpath

        Try
            If _oClientContext Is Nothing Then
                Console.WriteLine("Sharepoint - Client Context is not initialized ... initializing", EventLogEntryType.Error, 12007)
                ' A failed connection shows a message and answers False.
                If ConnectToSharepoint() = False Then
                    MsgBox("Cannot connect to sharepoint, please check the internet connection and/or your sharepoint details")
                    Return False
                End If
            End If

            Dim oDocumentList As SP.List

            Try
                _oClientWeb = _oClientContext.Web
                oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                oNewFolderColl = oDocumentList.RootFolder.Folders
                _oClientContext.Load(oNewFolderColl)
                _oClientContext.ExecuteQuery()

                Dim sSubPath As String = ""
                For Each sFolderItem As String In sFolderPath.Split(aSplitParameters, StringSplitOptions.None)
                    If Not sFolderItem.Equals("") Then
                        sSubPath = sSubPath + "/" + sFolderItem
                        ' Each name is tested only against the children of the level above, so the
                        ' path must match from the library root downward.
                        If SharedModule.CheckFolderExist(oNewFolderColl, sFolderItem) Then
                            ' folder is exist ... then proceed to next folder level
                            oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                            _oClientContext.Load(oDocumentList.RootFolder)
                            _oClientContext.ExecuteQuery()
                            oTargetFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + sSubPath)
                            Console.WriteLine(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + sSubPath)
                            oNewFolderColl = oTargetFolder.Folders
                            _oClientContext.Load(oTargetFolder)
                            _oClientContext.Load(oNewFolderColl)
                            _oClientContext.ExecuteQuery()
                        Else
                            ' folder is missing
                            Return False
                        End If
                    End If
                Next
                oTargetFolder = Nothing
                Return True

            Catch exSP As SP.ServerException
                Console.WriteLine("Sharepoint - Cannot find folder, please try again later ... error: " + exSP.Message, EventLogEntryType.Error, 12009)
                oTargetFolder = Nothing
            Catch ex As Exception
                Console.WriteLine("General sharepoint - error: " + ex.Message, EventLogEntryType.Error, 12009)
                oTargetFolder = Nothing
            End Try

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Console.WriteLine("Sharepoint - ValidateFolderOnRemoteServer error..." + ex.Message, EventLogEntryType.Error, 12006)
            Return False
        End Try

        ' Reached after an error caught in the inner handlers, so server errors and missing
        ' folders both give False.
        Return False
    End Function

    Private Function CheckURI(inURI As String) As String
        '========================================================
        'Function Name : CheckURI()
        'Description   : This function will check if the URI includes "http://" or "https://"
        '                Returns the URI, prefixed with "http://" when missing
        '========================================================
        If inURI.Contains("http://") Or inURI.Contains("https://") Then
            Return inURI
        Else
            Return "http://" + inURI
        End If
    End Function

    ''' <summary>
    ''' Tells a name clash from other failures for the upload's naming loops. Any ServerException
    ''' from the query counts as "missing". Other exception types reach the caller.
    ''' </summary>
    Private Function RemoteFileExists(inUrl As String) As Boolean
        Dim oRemoteFile As SP.File = _oClientContext.Web.GetFileByServerRelativeUrl(inUrl)
        _oClientContext.Load(oRemoteFile)
        Try
            _oClientContext.ExecuteQuery()
        Catch exMissing As SP.ServerException
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Walks to the folder named by the path and returns the server-relative URLs of its direct
    ''' subfolders. Returns Nothing when a level is missing, the connection fails or an error is
    ''' caught. A path with no non-empty segments lists the library root's top-level folders.
    ''' </summary>
    Friend Function GetRemoteFolderList(inFolderPath As String) As ArrayList
        '========================================================
        'Function Name : GetRemoteFolderList()
        'Description   : This function will return all folder(s) existing in remote server, the complete path url will be returned
        '                Returns ArrayList
        '========================================================
        Dim oTargetFolder As Microsoft.SharePoint.Client.Folder = Nothing
        Dim oNewFolderColl As FolderCollection
        Dim sFolderPath As String = inFolderPath
        Dim oFolders As ArrayList = New ArrayList
        Try
            Console.WriteLine("Sharepoint - Initialising Client Context ... initializing", EventLogEntryType.Information, 12007)
            If _oClientContext Is Nothing Then
                Console.WriteLine("Sharepoint - Client Context is not initialized ... initializing", EventLogEntryType.Information, 12007)
                ' Connects on demand; when that fails, the caller receives Nothing rather than an
                ' empty list.
                If ConnectToSharepoint() = False Then
                    MsgBox("Cannot connect to sharepoint, please check the internet connection and/or your sharepoint details")
                    Return Nothing
                End If
            End If
            Console.WriteLine("Sharepoint - Client Context ... initilized", EventLogEntryType.Information, 12007)
            Dim oDocumentList As SP.List

            Try
                _oClientWeb = _oClientContext.Web
                oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                oNewFolderColl = oDocumentList.RootFolder.Folders
                _oClientContext.Load(oNewFolderColl)
                _oClientContext.ExecuteQuery()
                Console.WriteLine("Sharepoint - Root folder " & sFolderPath, EventLogEntryType.Information, 12007)

                Dim sSubPath As String = ""
                For Each sFolderItem As String In sFolderPath.Split(aSplitParameters, StringSplitOptions.None)
                    If Not sFolderItem.Equals("") Then
                        sSubPath = sSubPath + "/" + sFolderItem
                        ' A missing level ends the walk at once with Nothing, before any folder is
                        ' listed.
                        If SharedModule.CheckFolderExist(oNewFolderColl, sFolderItem) Then
                            ' folder is exist ... then proceed to next folder level
                            oDocumentList = _oClientWeb.Lists.GetByTitle("Documents")
                            _oClientContext.Load(oDocumentList.RootFolder)
                            _oClientContext.ExecuteQuery()
                            oTargetFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + sSubPath)
                            Console.WriteLine(sSPSiteURI + oDocumentList.RootFolder.ServerRelativeUrl + sSubPath)
                            oNewFolderColl = oTargetFolder.Folders
                            _oClientContext.Load(oTargetFolder)
                            _oClientContext.Load(oNewFolderColl)
                            _oClientContext.ExecuteQuery()
                        Else
                            ' folder is missing
                            Return Nothing
                        End If
                    End If
                Next

                ' oNewFolderColl is now the children of the last folder reached, loaded at 491, or
                ' the root's children from 474 when no segment was walked.
                For Each cFile As Folder In oNewFolderColl
                    Console.WriteLine(cFile.ServerRelativeUrl)
                    oFolders.Add(cFile.ServerRelativeUrl)
                Next

                oTargetFolder = Nothing
                Return oFolders

            Catch exSP As SP.ServerException
                Console.WriteLine("Sharepoint - Cannot find folder, please try again later ... error: " + exSP.Message, EventLogEntryType.Error, 12009)
                oTargetFolder = Nothing
            Catch ex As Exception
                Console.WriteLine("General sharepoint - error: " + ex.Message, EventLogEntryType.Error, 12009)
                oTargetFolder = Nothing
            End Try

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Console.WriteLine("Sharepoint - ValidateFolderOnRemoteServer error..." + ex.Message, EventLogEntryType.Error, 12006)
            Return Nothing
        End Try

        ' Reached after an error caught in the inner handlers, so the caller cannot tell it from a
        ' missing folder.
        Return Nothing
    End Function

    ''' <summary>
    ''' Separators used by every folder walk. Listing each character twice has no effect on Split,
    ''' so both backslash and slash end a segment.
    ''' </summary>
    Friend aSplitParameters() As Char = {"\"c, "/"c, "\"c, "/"c}

End Class
