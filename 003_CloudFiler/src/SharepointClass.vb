' Drives a SharePoint site through the client object model: it connects with a URL and user
' credentials, uploads local files into a folder of one document library, creates, renames and
' checks folder paths, and lists folders and items below a path. The three-argument
' ConnectToSharepoint builds the shared _oClientContext and stores the address and credentials.
' Every other method works through that context, re-reads its Web and picks the library title from
' iUSECustomRootFolder; its queued loads take effect only at each ExecuteQuery round trip. Folder
' paths are split on backslash or slash and walked one level at a time, and CheckFolderExist
' decides at each level whether the walk descends, creates or stops. A connect must succeed before
' UploadDocument, CheckAndCreateFolder or RenameFolder can do any work, while
' ValidateFolderOnRemoteServer and the one-argument GetRemoteFolderList connect by themselves when
' no context exists.
Imports System.IO
Imports System.Net
Imports System.Security
Imports Microsoft.SharePoint.Client
Imports CloudFiler.SHAREPOINTWRAPPER

Partial Public Class SharepointClass
    ''' <summary>
    ''' Set by the three-argument ConnectToSharepoint and reset to Nothing when that connect fails;
    ''' every method here reads it, and a Nothing value is how they tell that no connection exists.
    ''' </summary>
    Private _oClientContext As ClientContext
    ''' <summary>
    ''' Reassigned from _oClientContext.Web at the start of each SharePoint operation and cleared by
    ''' the two-argument GetRemoteFolderList, so no method depends on a value another method left
    ''' behind.
    ''' </summary>
    Private _oClientWeb As Web
    Private _oClientHelper As MsOnlineClaimsHelper
    Private _oFormAuthInfo As FormsAuthenticationLoginInfo
    ''' <summary>
    ''' Turned False at the start of each connect attempt and True only after the first round trip
    ''' to the site succeeds; ISCONNECTED exposes it.
    ''' </summary>
    Private _ConnectToSharePoint As Boolean = False
    ''' <summary>
    ''' Site address after CheckURI has added a scheme if needed; it is prefixed to server-relative
    ''' URLs whenever a folder is addressed with GetFolderByServerRelativeUrl.
    ''' </summary>
    Private sSPSiteURI As String
    ''' <summary>
    ''' The username and the password below are kept from the last connect call so UploadDocument
    ''' can build a NetworkCredential again before a SaveBinaryDirect upload.
    ''' </summary>
    Private sSiteUname As String
    Private sSitePassword As String
    ''' <summary>
    ''' Chr(92) is the backslash and Chr(47) the forward slash, so String.Split breaks a path on
    ''' either separator, and the repeated pair does not change the result. Leading, trailing or
    ''' doubled separators give empty elements, which the path-walking loops skip.
    ''' </summary>
    Friend aSplitParameters() As Char = {Chr(92), Chr(47), Chr(92), Chr(47)}

#Region "Properties"
    ''' <summary>
    ''' Reflects only the outcome of the latest ConnectToSharepoint call; a later failed upload or
    ''' folder operation does not clear it.
    ''' </summary>
    Public ReadOnly Property ISCONNECTED() As Boolean
        Get
            ISCONNECTED = _ConnectToSharePoint
        End Get
    End Property
#End Region

#Region "Methods"

#Region "File Upload and Folder Create Tools"

    ''' <summary>
    ''' Returns True only when the SaveBinaryDirect route finishes without an exception or when
    ''' Files.Add reports that the file exists; any other outcome, a missing context or source file
    ''' included, leaves the default False. inDestinationPath is a folder path below the chosen
    ''' library, written with either separator.
    ''' </summary>
    Friend Function UploadDocument(ByVal inSourceFile As String, _
                        ByVal inDestinationPath As String, _
                        ByVal inFilename As String, _
                        Optional ByVal inFileToRoot As Boolean = False, _
                        Optional ByVal inSupressFolderCreation As Boolean = False) As Boolean

        'This code runs on client machine related to SharePoint 2013 and SharePoint Online.

        'sourceFile - fullpath of file to upload
        'sDestinationPath - destinationPath as it is represented in the Sharepoint Server
        'sFilename - file target name with extension

        Dim sSPClientParameters As String = ""
        ' Counts passes of the outer retry loop: passes 1 to 3 attempt the upload, and when the
        ' count reaches 4 the loop only logs and leaves.
        Dim iRepeatCount As Integer = 1
        Dim bRepeatIteration As Boolean = True
        ' Moderation status to give the uploaded item; the value none makes the code fall back to
        ' Approved.
        Dim eDestinationType As ModerationStatusType = ModerationStatusType.none

        Try
            writeReport("Upload document to Sharepoint in progress ... collecting information", ReportType._info)
            Console.WriteLine("Upload document to Sharepoint in progress ... collecting information")

            ' This check and the source-file check below only report; they do not return. With no
            ' context the first use of _oClientContext.Web throws and the General sharepoint
            ' handler logs it, and with no source file the inner existence test skips all upload
            ' work.
            If _oClientContext Is Nothing Then
                MsgBox("Client Context is not initialized", MsgBoxStyle.Critical, "Object not initialized")
                sSPClientParameters = "Client Context is not initialized"
                Console.WriteLine(sSPClientParameters)
                writeReport(sSPClientParameters, ReportType._error)
            End If

            If Not System.IO.File.Exists(inSourceFile) Then
                MsgBox("There is problem with document you are trying to upload" _
                       , MsgBoxStyle.Critical, "Document error")
                sSPClientParameters = "There is problem with document you are trying to upload"
                Console.WriteLine(sSPClientParameters)
                writeReport(sSPClientParameters, ReportType._error)
            End If


            ' FileInfo can be built for a missing file too; its Length later picks the upload
            ' route and its Extension is reused when target names are completed or numbered.
            Dim sourceFileInfo As FileInfo = New FileInfo(inSourceFile)
            Dim sActualFolder As String
            Dim iDestinationPath As String = inDestinationPath
            Dim sFilename As String = inFilename
            Dim UploadedDoc As Microsoft.SharePoint.Client.File = Nothing
            Dim sTargetLibrary As String
            Dim currentFolder As Folder = Nothing

            Console.WriteLine("File to process: ..." & sFilename)
            writeReport("File to process: ..." & sFilename, ReportType._info)

            Console.WriteLine("Destination path: ..." & inDestinationPath)
            writeReport("Destination path: ..." & inDestinationPath, ReportType._info)

            Try
                Console.WriteLine("Validating source file ....")
                writeReport("Validating source file ....", ReportType._info)
                If System.IO.File.Exists(inSourceFile) Then
                    Try

                        ' The library title is sSPCustomRootFolder when iUSECustomRootFolder is 1
                        ' and the Documents list otherwise; each folder method makes the same
                        ' choice, so all of them work inside the same library.
                        If iUSECustomRootFolder = 1 Then
                            'use custom root folder - /WorkingFolder
                            sTargetLibrary = sSPCustomRootFolder
                        Else
                            'use use documents
                            sTargetLibrary = "Documents"
                        End If


                        Console.WriteLine("Upload document to " & sTargetLibrary & " in progress ...")
                        writeReport("Upload document to " & sTargetLibrary & " in progress ...", ReportType._info)

                        _oClientWeb = _oClientContext.Web

                        Dim oTargetDocuments As List = _oClientWeb.Lists.GetByTitle(sTargetLibrary)

                        ' Loading RootFolder and running the query first is what fills
                        ' RootFolder.ServerRelativeUrl, which the URL below is built from; reading
                        ' the property before it is loaded throws.
                        _oClientContext.Load(oTargetDocuments.RootFolder)
                        _oClientContext.ExecuteQuery()

                        ' The destination URL is the site address, the library root URL, a slash
                        ' and inDestinationPath exactly as given, without converting backslashes.
                        ' Loading it at once makes a folder the server cannot resolve fail at this
                        ' ExecuteQuery, before any file bytes are read, and the ServerException
                        ' handler reports it as a folder error.
                        currentFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + _
                                                                                                       oTargetDocuments.RootFolder.ServerRelativeUrl + _
                                                                                                       "/" + inDestinationPath)

                        Console.WriteLine("Sharepoint upload path:" + sSPSiteURI + _
                                                          oTargetDocuments.RootFolder.ServerRelativeUrl + _
                                                          "/" + inDestinationPath)

                        _oClientContext.Load(currentFolder)
                        _oClientContext.ExecuteQuery()

                        If Not currentFolder Is Nothing Then

                            Console.WriteLine("Opening source file ....")
                            writeReport("Opening source file ....", ReportType._info)
                            Dim newFile As FileCreationInformation = New FileCreationInformation
                            Console.WriteLine("Reading source file ....")
                            writeReport("Reading source file ....", ReportType._info)
                            ' The whole file is read into memory here; this content is what
                            ' Files.Add sends on the small-file route.
                            newFile.Content = System.IO.File.ReadAllBytes(inSourceFile)

                            ' The bare target name is enough because Files.Add on currentFolder
                            ' places the file inside that folder.
                            newFile.Url = sFilename

                            ' The loop ends when a route sets bRepeatIteration to False, either on
                            ' success or after an unrecoverable large-file error, or when three
                            ' passes have been used.
                            While bRepeatIteration

                                If iRepeatCount < 4 Then

                                    Try
                                        Console.WriteLine("Uploading " & iRepeatCount & " number of try ....")
                                        writeReport("Uploading " & iRepeatCount & " number of try ....", ReportType._info)
                                        ' 3145728 bytes is 3 × 1024 × 1024, so files larger than 3
                                        ' MB go through SaveBinaryDirect and files of at most
                                        ' 3145728 bytes go through Files.Add; a 4,000,000-byte
                                        ' file takes the first route.
                                        If sourceFileInfo.Length > 3145728 Then

                                            Try
                                                Console.WriteLine("Uploading using SaveBinaryDirect .... number of try " & iRepeatCount)
                                                writeReport("Uploading using SaveBinaryDirect .... number of try " & iRepeatCount, ReportType._info)
                                                ' FileShare.ReadWrite lets the file be opened even
                                                ' while another process has it open for writing.
                                                Using oFileStream As FileStream = New FileStream(inSourceFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                                                    ' VB array bounds are inclusive, so this buffer
                                                    ' holds 16385 bytes; the loop below copies the file
                                                    ' into oMemoryStream one chunk at a time until Read
                                                    ' returns 0.
                                                    Dim buffer() As Byte = New Byte(16384) {}
                                                    Dim bytesRead As Integer
                                                    Dim uploadData() As Byte

                                                    Using oMemoryStream As MemoryStream = New MemoryStream

                                                        bytesRead = oFileStream.Read(buffer, 0, buffer.Length)
                                                        While bytesRead > 0
                                                            oMemoryStream.Write(buffer, 0, bytesRead)
                                                            bytesRead = oFileStream.Read(buffer, 0, buffer.Length)
                                                        End While

                                                        uploadData = oMemoryStream.ToArray()

                                                        ' uploadStream wraps the copied bytes and starts at
                                                        ' position 0, so the whole content is sent from the
                                                        ' beginning.
                                                        Dim uploadStream As MemoryStream = New MemoryStream(uploadData)

                                                        Dim bIterateUpload As Boolean = True

                                                        Dim _iCountIteration As Integer = 0

                                                        ' Every path through the body sets bIterateUpload to
                                                        ' False, so the body runs once per outer pass;
                                                        ' _iCountIteration is still 0 on that pass, so the
                                                        ' first branch is the one taken.
                                                        While bIterateUpload
                                                            Try

                                                                ' The library root is loaded again so that the
                                                                ' logged and uploaded URLs are built from its
                                                                ' fetched ServerRelativeUrl.
                                                                oTargetDocuments = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                                                                _oClientContext.Load(oTargetDocuments.RootFolder)
                                                                _oClientContext.ExecuteQuery()

                                                                Console.WriteLine("Uploading file to: ... " + _
                                                                                  oTargetDocuments.RootFolder.ServerRelativeUrl + _
                                                                                  "/" + Replace(inDestinationPath, "\", "/", 1, -1, CompareMethod.Binary) + _
                                                                                  "/" + sFilename)
                                                                writeReport("Uploading file to: ... " + _
                                                                                  oTargetDocuments.RootFolder.ServerRelativeUrl + _
                                                                                  "/" + Replace(inDestinationPath, "\", "/", 1, -1, CompareMethod.Binary) + _
                                                                                  "/" + sFilename, ReportType._info)

                                                                ' The context switches to default authentication
                                                                ' with the stored username and password before the
                                                                ' direct upload.
                                                                If _iCountIteration = 0 Then
                                                                    _oClientContext.AuthenticationMode = ClientAuthenticationMode.Default
                                                                    _oClientContext.Credentials = New NetworkCredential(sSiteUname, sSitePassword)

                                                                    ' The target URL is server relative: library root,
                                                                    ' the destination path with every backslash turned
                                                                    ' into a slash, then the file name. Root
                                                                    ' "/sites/team/Shared Documents", destination "A\B"
                                                                    ' and name "r.pdf" give "/sites/team/Shared
                                                                    ' Documents/A/B/r.pdf". The final False is the
                                                                    ' overwrite flag, so an existing file is not
                                                                    ' replaced.
                                                                    Microsoft.SharePoint.Client.File.SaveBinaryDirect(_oClientContext, _
                                                                                                          oTargetDocuments.RootFolder.ServerRelativeUrl + _
                                                                                                          "/" + Replace(inDestinationPath, "\", "/", 1, -1, CompareMethod.Binary) + _
                                                                                                          "/" + sFilename, _
                                                                                                          uploadStream, _
                                                                                                          False)
                                                                    bIterateUpload = False
                                                                Else
                                                                    Microsoft.SharePoint.Client.File.SaveBinaryDirect(_oClientContext, _
                                                                                          oTargetDocuments.RootFolder.ServerRelativeUrl + _
                                                                                          "/" + Replace(inDestinationPath, "\", "/", 1, -1, CompareMethod.Binary) + _
                                                                                          "/" + sFilename, _
                                                                                          uploadStream, _
                                                                                          False)
                                                                    bIterateUpload = False
                                                                End If

                                                                _oClientContext.ExecuteQuery()

                                                                writeReport("Uploading file to: ... " + _
                                                                                  oTargetDocuments.RootFolder.ServerRelativeUrl + _
                                                                                  "/" + Replace(inDestinationPath, "\", "/", 1, -1, CompareMethod.Binary) + _
                                                                                  "/" + sFilename + " ... done", ReportType._info)
                                                                ' The result is set here, but UploadedDoc stays
                                                                ' Nothing on this route, so the check-in and
                                                                ' moderation steps after the loop do not run for
                                                                ' large files.
                                                                UploadDocument = True


                                                            Catch exSharePoint As Exception
                                                                Console.WriteLine("Upload failed ... " & exSharePoint.Message)
                                                                writeReport("Upload failed ... error: " & exSharePoint.Message, ReportType._error)
                                                                bIterateUpload = False
                                                                _iCountIteration += 1
                                                            End Try

                                                        End While

                                                    End Using
                                                End Using

                                                ' Reached whether or not the direct upload
                                                ' succeeded, so a large file gets a single pass of
                                                ' the outer loop, never the three passes small files
                                                ' can use.
                                                bRepeatIteration = False

                                            Catch ex3MBexception As Exception
                                                sSPClientParameters = "SP400 - Bad file or File exceed number allowed size"
                                                bRepeatIteration = False
                                                Console.WriteLine(sSPClientParameters)
                                                writeReport(sSPClientParameters, ReportType._error)
                                            End Try
                                        Else
                                            Console.WriteLine("Uploading using Folder iteration ....")
                                            writeReport("Uploading using Folder iteration ....", ReportType._info)
                                            ' A target name with no extension takes the source
                                            ' file's: "report" for a source ending in ".pdf"
                                            ' becomes "report.pdf"; a name that already has any
                                            ' extension is kept.
                                            If Not System.IO.Path.HasExtension(newFile.Url) Then
                                                newFile.Url = newFile.Url & sourceFileInfo.Extension
                                            End If
                                            Console.WriteLine("Uploading file " & newFile.Url & " ....")
                                            writeReport("Uploading file " & newFile.Url & " ....", ReportType._info)
                                            ' Files.Add only queues the new file; the ExecuteQuery
                                            ' sends it, and a refusal from the server arrives as
                                            ' the ServerException handled below.
                                            UploadedDoc = currentFolder.Files.Add(newFile)
                                            _oClientContext.Load(UploadedDoc)
                                            _oClientContext.ExecuteQuery()
                                            Console.WriteLine("Upload file status .... " & UploadedDoc.Exists)
                                            writeReport("Upload file status .... " & UploadedDoc.Exists, ReportType._info)

                                            ' Exists confirms that the server holds the file, and
                                            ' SP200 is stored as the status. If Exists comes back
                                            ' False, bRepeatIteration stays True and the next pass
                                            ' sends the same name again.
                                            If UploadedDoc.Exists = True Then
                                                bRepeatIteration = False
                                                UploadDocument = True
                                                sSPClientParameters = "SP200"
                                                writeReport("Upload file error .... file exists - " & sSPClientParameters, ReportType._error)
                                            End If
                                        End If
                                    Catch ex As Microsoft.SharePoint.Client.ServerException
                                        Dim bSecondIterate As Boolean = True
                                        Dim iSecondIterateCount As Integer = 1

                                        If ex.ServerErrorCode = -2130575257 Then
                                            Console.WriteLine("Uploading encounter error ....")
                                            Console.WriteLine("Uploading using Folder iteration level 2 ....")
                                            writeReport("Uploading encounter error ....", ReportType._error)
                                            writeReport("Uploading using Folder iteration level 2 ....", ReportType._info)
                                            ' This loop stops after a try that throws nothing, or
                                            ' after a failure that is not a name clash; each clash
                                            ' bumps the counter. The counter goes before the source
                                            ' extension: "report" or "report.pdf" with ".pdf" gives
                                            ' "report(1).pdf", then "report(2).pdf".
                                            While bSecondIterate
                                                Try

                                                    ' newFile.Url keeps the last numbered name tried, so
                                                    ' if this loop ends without success the next outer
                                                    ' pass sends that numbered name again, because it
                                                    ' already has an extension.
                                                    newFile.Url = System.IO.Path.GetFileNameWithoutExtension(sFilename) & "(" & iSecondIterateCount & ")" & sourceFileInfo.Extension

                                                    Console.WriteLine("Uploading file " & newFile.Url & " ....")
                                                    writeReport("Uploading file " & newFile.Url & " ....", ReportType._info)

                                                    UploadedDoc = currentFolder.Files.Add(newFile)
                                                    _oClientContext.Load(UploadedDoc)
                                                    _oClientContext.ExecuteQuery()

                                                    Console.WriteLine("Upload file " + newFile.Url + " status .... " & UploadedDoc.Exists)
                                                    writeReport("Upload file " + newFile.Url + " status .... " & UploadedDoc.Exists, ReportType._info)

                                                    ' A successful numbered upload also stops the outer
                                                    ' loop and sets the method result, exactly as the
                                                    ' first attempt would.
                                                    If UploadedDoc.Exists = True Then
                                                        bRepeatIteration = False
                                                        UploadDocument = True
                                                        sSPClientParameters = "SP200"
                                                        writeReport("Upload file level 2 error .... file exists - " & sSPClientParameters, ReportType._error)
                                                    End If

                                                    bSecondIterate = False

                                                Catch ex1 As Exception
                                                    bSecondIterate = TypeOf ex1 Is Microsoft.SharePoint.Client.ServerException AndAlso CType(ex1, Microsoft.SharePoint.Client.ServerException).ServerErrorCode = -2130575257
                                                    iSecondIterateCount += 1
                                                End Try
                                            End While
                                        Else
                                            sSPClientParameters = ex.Message
                                        End If
                                    Catch ex As Exception
                                        ' Any other exception stores its message, and the outer
                                        ' loop tries again until its three passes are used.
                                        sSPClientParameters = ex.Message
                                    End Try
                                    iRepeatCount += 1
                                Else
                                    ' Console.WriteLine reads the message as a composite format
                                    ' string, so the event type and number show only where the
                                    ' text holds {0} or {1}, and braces in the text are read as
                                    ' placeholders; every such call in this class behaves the same
                                    ' way.
                                    Console.WriteLine("Sharepoint - Cannot upload file(s), please try again later ... #" & iRepeatCount, EventLogEntryType.Error, 12009)
                                    writeReport("Sharepoint - Cannot upload file(s), please try again later ... #" & iRepeatCount, ReportType._error)
                                    Exit While
                                End If
                            End While

                            ' UploadedDoc is assigned only by Files.Add, so the check-in and
                            ' moderation steps below belong to the small-file route.
                            If Not UploadedDoc Is Nothing Then

                                ' A file left checked out, online or offline, is checked in as a
                                ' major version with an empty comment; a failure is logged and the
                                ' moderation step still runs.
                                If UploadedDoc.CheckOutType = Microsoft.SharePoint.Client.CheckOutType.Online Or _
                                    UploadedDoc.CheckOutType = Microsoft.SharePoint.Client.CheckOutType.Offline Then

                                    Try
                                        writeReport("Checking In file " + newFile.Url + "....", ReportType._info)
                                        UploadedDoc.CheckIn("", CheckinType.MajorCheckIn)
                                        _oClientContext.Load(UploadedDoc)
                                        _oClientContext.ExecuteQuery()

                                        writeReport("Checking In file " + newFile.Url + ".... success", ReportType._info)
                                    Catch ex As Exception
                                        writeReport("Checking In file " + newFile.Url + ".... failed", ReportType._error)
                                        writeReport("error:  " & ex.Message, ReportType._error)
                                    End Try

                                End If

                                '' After making the needed changes in the list item, call Update to save the changes in SharePoint.
                                Try
                                    writeReport("Setting document type to file " + newFile.Url + "....", ReportType._info)
                                    ' ListItemAllFields gives the library item behind the file;
                                    ' loading it makes the _ModerationStatus field readable.
                                    Dim oListItem As ListItem = UploadedDoc.ListItemAllFields
                                    _oClientContext.Load(oListItem)
                                    _oClientContext.ExecuteQuery()
                                    writeReport("Current document type of file " + newFile.Url + ".... " & oListItem("_ModerationStatus"), ReportType._info)

                                    ' eDestinationType keeps its initial none value in this
                                    ' method, so any item not already Approved is set to Approved;
                                    ' Update followed by ExecuteQuery writes the change, and a
                                    ' failure is only logged.
                                    If oListItem("_ModerationStatus") <> ModerationStatusType.Approved Then
                                        If eDestinationType = ModerationStatusType.none Then
                                            oListItem("_ModerationStatus") = ModerationStatusType.Approved
                                            writeReport("Set current document type of file " + newFile.Url + ".... to " & ModerationStatusType.Approved, ReportType._info)
                                        Else
                                            oListItem("_ModerationStatus") = eDestinationType
                                            writeReport("Set current document type of file " + newFile.Url + ".... to " & eDestinationType, ReportType._info)
                                        End If

                                        oListItem.Update()
                                        _oClientContext.Load(oListItem)
                                        _oClientContext.ExecuteQuery()
                                        writeReport("Setting document type to file  " + newFile.Url + ".... success", ReportType._info)
                                    End If

                                Catch ex As Exception
                                    writeReport("Setting document type to file  " + newFile.Url + ".... failed", ReportType._info)
                                    writeReport("error:  " & ex.Message, ReportType._info)
                                End Try

                            End If
                        End If
                        currentFolder = Nothing
                    Catch SPClientServiceException As Microsoft.SharePoint.Client.ServerException
                        Console.WriteLine("Sharepoint - Cannot create folder, please try again later ... error: " & SPClientServiceException.Message, EventLogEntryType.Error, 12009)
                        writeReport("Sharepoint - Cannot create folder, please try again later ... error: " & SPClientServiceException.Message, ReportType._error)
                        currentFolder = Nothing
                    Catch ex As Exception
                        Console.WriteLine("General sharepoint - error: " & ex.Message, EventLogEntryType.Error, 12009)
                        writeReport("General sharepoint - error: " & ex.Message, ReportType._error)
                        currentFolder = Nothing
                    End Try
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' The last stored status or error text is logged together with the exception that
            ' reached this outer handler.
            Console.WriteLine(sSPClientParameters)
            Console.WriteLine("Sharepoint - UploadDocument error..." & ex.Message, EventLogEntryType.Error, 12005)
            writeReport(sSPClientParameters, ReportType._error)
            writeReport("Sharepoint - UploadDocument error..." & ex.Message, ReportType._error)
        End Try
    End Function


    ''' <summary>
    ''' Walks inFolderFullpath one segment at a time inside the chosen library, descending into
    ''' segments that CheckFolderExist finds and creating the others under the folder reached so
    ''' far. Returns False for a missing context or an empty path; an exception inside the walk is
    ''' printed and the method still returns True at its end.
    ''' </summary>
    Friend Function CheckAndCreateFolder(ByVal inFolderFullpath As String) As Boolean
        Dim oReGetFolder As List
        Dim oCheckRootFolder As Folder = Nothing
        Dim oCheckRootFolderCollection As FolderCollection
        Dim sTargetLibrary As String
        Dim sFoldersToBeCreated As String = inFolderFullpath

        Try
            If _oClientContext Is Nothing Then
                MsgBox("Client Context is not initialized", MsgBoxStyle.Critical, "Object not initialized")
                Console.WriteLine("Sharepoint - CheckAndCreateFolder error... Client Context is not initialized", EventLogEntryType.Error, 12007)
                Return False
            End If

            ' Only the empty string is rejected; a path made only of separators passes this check
            ' and walks nothing.
            If sFoldersToBeCreated = "" Then
                MsgBox("Folder not exists, please verify if the folder exists and try again", MsgBoxStyle.Critical, "Folder missing")
                Console.WriteLine("Sharepoint - Folder not exists, please verify if the folder exists and try again", EventLogEntryType.Error, 12008)
                Return False
            End If

            Try

                If iUSECustomRootFolder = 1 Then
                    'use custom root folder - /WorkingFolder
                    sTargetLibrary = sSPCustomRootFolder
                Else
                    'use use documents
                    sTargetLibrary = "Documents"
                End If


                _oClientWeb = _oClientContext.Web
                oReGetFolder = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                ' The first segment is checked against the library root's direct subfolders, and
                ' the collection is loaded so CheckFolderExist receives fetched members.
                oCheckRootFolderCollection = oReGetFolder.RootFolder.Folders
                _oClientContext.Load(oCheckRootFolderCollection)
                _oClientContext.ExecuteQuery()

                ' "\Clients/Acme\Invoices" splits into "", "Clients", "Acme" and "Invoices"; the
                ' leading empty element is skipped by the loop.
                Dim aSharepointSplitChar As String() = sFoldersToBeCreated.Split(aSplitParameters, StringSplitOptions.None)

                For Each sTranslatedFolder As String In aSharepointSplitChar

                    If sTranslatedFolder.Equals("") Then
                    Else
                        ' A found segment is addressed by the path walked so far and loaded, and
                        ' the walk moves into it.
                        If CheckFolderExist(oCheckRootFolderCollection, sTranslatedFolder) = True Then
                            oReGetFolder = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                            _oClientContext.Load(oReGetFolder.RootFolder)
                            _oClientContext.ExecuteQuery()
                            ' The folder is addressed by the path walked so far (the library root
                            ' URL for the first segment) plus this segment.
                            oCheckRootFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + _
                                                                                               If(oCheckRootFolder Is Nothing, oReGetFolder.RootFolder.ServerRelativeUrl, oCheckRootFolder.ServerRelativeUrl) + _
                                                                                               "/" + sTranslatedFolder)
                            Console.WriteLine(sSPSiteURI + oReGetFolder.RootFolder.ServerRelativeUrl + _
                                                                                               "/" + sTranslatedFolder)
                            ' Its subfolders become the collection the next segment is checked
                            ' against, which is how the walk goes one level deeper.
                            oCheckRootFolderCollection = oCheckRootFolder.Folders
                            _oClientContext.Load(oCheckRootFolder)
                            _oClientContext.Load(oCheckRootFolderCollection)
                            _oClientContext.ExecuteQuery()
                        Else
                            ' With no folder walked yet, the new folder goes under the library
                            ' root, otherwise under the last folder reached; oCheckRootFolder then
                            ' points at the new folder, so later created segments nest beneath it,
                            ' and ExecuteQuery sends the creation.
                            If oCheckRootFolder Is Nothing Then
                                oCheckRootFolder = oCheckRootFolderCollection.Add(sTranslatedFolder)
                            Else
                                oCheckRootFolder = oCheckRootFolder.Folders.Add(sTranslatedFolder)
                            End If
                            _oClientContext.ExecuteQuery()
                        End If
                    End If

                Next

                oCheckRootFolder = Nothing

                Return True
            Catch SPClientServiceException As Microsoft.SharePoint.Client.ServerException
                Console.WriteLine("Sharepoint - Cannot create folder, please try again later ... error: " & SPClientServiceException.Message, EventLogEntryType.Error, 12009)
                oCheckRootFolder = Nothing
            Catch ex As Exception
                Console.WriteLine("General sharepoint - error: " & ex.Message, EventLogEntryType.Error, 12009)
                oCheckRootFolder = Nothing
            End Try

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Console.WriteLine("Sharepoint - CheckAndCreateFolder error..." & ex.Message, EventLogEntryType.Error, 12006)
            Return False
        End Try

        ' Reached after an exception inside the walk has been printed, so such failures still
        ' report True.
        Return True
    End Function

    ''' <summary>
    ''' Walks inOrgiginalFolderFullpath the same way CheckAndCreateFolder does, creating segments
    ''' that CheckFolderExist does not find, then gives the last folder the last name of
    ''' inRenamedFolderFullpath.
    ''' </summary>
    Friend Function RenameFolder(ByVal inOrgiginalFolderFullpath As String, _
                                 ByVal inRenamedFolderFullpath As String) As Boolean

        ' Built only from the target path, so an empty or malformed target makes the constructor
        ' throw into the outer handler, which returns False.
        Dim oDirInfo As DirectoryInfo
        Dim oReGetFolder As List
        Dim oCheckRootFolder As Folder = Nothing
        Dim oCheckRootFolderCollection As FolderCollection
        Dim sTargetLibrary As String


        Dim sOrgFoldersToBeRenamed As String = inOrgiginalFolderFullpath
        Dim sTARGETFoldersToBeRenamed As String = inRenamedFolderFullpath

        ' Counts the segments that were found rather than created during the walk.
        Dim iOldFolderIndexNumber As Integer = 0

        Try
            If _oClientContext Is Nothing Then
                MsgBox("Client Context is not initialized", MsgBoxStyle.Critical, "Object not initialized")
                Console.WriteLine("Sharepoint - CheckAndCreateFolder error... Client Context is not initialized", EventLogEntryType.Error, 12007)
                Return False
            End If

            ' An empty or invalid target path makes this DirectoryInfo constructor throw before
            ' any SharePoint call is made.
            oDirInfo = New DirectoryInfo(sTARGETFoldersToBeRenamed)

            Try
                If iUSECustomRootFolder = 1 Then
                    'use custom root folder - /WorkingFolder
                    sTargetLibrary = sSPCustomRootFolder
                Else
                    'use use documents
                    sTargetLibrary = "Documents"
                End If

                _oClientWeb = _oClientContext.Web
                oReGetFolder = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                oCheckRootFolderCollection = oReGetFolder.RootFolder.Folders
                _oClientContext.Load(oCheckRootFolderCollection)
                _oClientContext.ExecuteQuery()

                ' Both paths are split the same way; only the original path is walked, and only
                ' the last element of the target is used, including an empty one when the target
                ' ends with a separator.
                Dim aSharepointSplitChar As String() = sOrgFoldersToBeRenamed.Split(aSplitParameters, StringSplitOptions.None)
                Dim aSharepointTargetSplitChar As String() = sTARGETFoldersToBeRenamed.Split(aSplitParameters, StringSplitOptions.None)

                For Each sTranslatedFolder As String In aSharepointSplitChar
                    If sTranslatedFolder.Equals("") Then
                    Else

                        ' Same walk as CheckAndCreateFolder: found segments are loaded and
                        ' descended into and missing ones are created, so the whole original path
                        ' exists once the loop ends.
                        If CheckFolderExist(oCheckRootFolderCollection, sTranslatedFolder) = True Then
                            oReGetFolder = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                            _oClientContext.Load(oReGetFolder.RootFolder)
                            _oClientContext.ExecuteQuery()
                            oCheckRootFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + _
                                                                                               If(oCheckRootFolder Is Nothing, oReGetFolder.RootFolder.ServerRelativeUrl, oCheckRootFolder.ServerRelativeUrl) + _
                                                                                               "/" + sTranslatedFolder)

                            Try
                                If iOldFolderIndexNumber < aSharepointSplitChar.Length Then
                                End If
                            Catch ex As Exception

                            End Try

                            ' The found folder's subfolders become the collection for the next
                            ' segment.
                            oCheckRootFolderCollection = oCheckRootFolder.Folders
                            _oClientContext.Load(oCheckRootFolder)
                            _oClientContext.Load(oCheckRootFolderCollection)
                            _oClientContext.ExecuteQuery()

                            iOldFolderIndexNumber += 1
                        Else
                            If oCheckRootFolder Is Nothing Then
                                oCheckRootFolder = oCheckRootFolderCollection.Add(sTranslatedFolder)
                            Else
                                oCheckRootFolder = oCheckRootFolder.Folders.Add(sTranslatedFolder)
                            End If
                            _oClientContext.ExecuteQuery()
                        End If
                    End If

                Next

                ' The last folder walked takes the last name of the renamed path.
                If Not oCheckRootFolder.Name.Equals(aSharepointTargetSplitChar(aSharepointTargetSplitChar.Length - 1)) Then
                    ' The new URL keeps the current URL up to and including its last slash and
                    ' appends the new name: "/sites/team/Shared Documents/A/Old" with target
                    ' "A\New" moves to "/sites/team/Shared Documents/A/New". If no segment was
                    ' walked, oCheckRootFolder is Nothing, the Name check throws, and the handler
                    ' prints it before the method returns True.
                    oCheckRootFolder.MoveTo(Left(oCheckRootFolder.ServerRelativeUrl, InStrRev(oCheckRootFolder.ServerRelativeUrl, "/")) & aSharepointTargetSplitChar(aSharepointTargetSplitChar.Length - 1))
                    _oClientContext.ExecuteQuery()
                End If
                oCheckRootFolder = Nothing

                Return True
            Catch SPClientServiceException As Microsoft.SharePoint.Client.ServerException
                Console.WriteLine("Sharepoint - Cannot create folder, please try again later ... error: " & SPClientServiceException.Message, EventLogEntryType.Error, 12009)
                oCheckRootFolder = Nothing
            Catch ex As Exception
                Console.WriteLine("General sharepoint - error: " & ex.Message, EventLogEntryType.Error, 12009)
                oCheckRootFolder = Nothing
            End Try

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Console.WriteLine("Sharepoint - CheckAndCreateFolder error..." & ex.Message, EventLogEntryType.Error, 12006)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns True when every non-empty segment of inFolderpath is found by CheckFolderExist,
    ''' level by level; returns False at the first missing segment, on a failed connect, or after an
    ''' exception in the walk. A path with no non-empty segments returns True.
    ''' </summary>
    Friend Function ValidateFolderOnRemoteServer(ByVal inFolderpath As String) As Boolean

        Dim oGetFolder As List
        Dim oCheckRootFolder As Folder = Nothing
        Dim oCheckRootFolderCollection As FolderCollection
        Dim sTargetLibrary As String = ""
        Dim sFoldersToBeValidate As String = inFolderpath


        Try
            ' Unlike the upload and folder-creation methods, this one connects on demand with the
            ' stored settings when no context exists.
            If _oClientContext Is Nothing Then
                Console.WriteLine("Sharepoint - Client Context is not initialized ... initializing", EventLogEntryType.Error, 12007)
                If ConnectToSharepoint() = False Then
                    MsgBox("Cannot connect to sharepoint, please check the internet connection and/or your sharepoint details")
                    Return False
                End If
            End If

            Try

                If iUSECustomRootFolder = 1 Then
                    'use custom root folder - /WorkingFolder
                    sTargetLibrary = sSPCustomRootFolder
                Else
                    'use use documents
                    sTargetLibrary = "Documents"
                End If

                _oClientWeb = _oClientContext.Web
                oGetFolder = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                oCheckRootFolderCollection = oGetFolder.RootFolder.Folders
                _oClientContext.Load(oCheckRootFolderCollection)
                _oClientContext.ExecuteQuery()

                ' Same split as the other walkers; empty elements from leading or doubled
                ' separators are passed over.
                Dim aSharepointSplitChar As String() = sFoldersToBeValidate.Split(aSplitParameters, StringSplitOptions.None)

                For Each sTranslatedFolder As String In aSharepointSplitChar
                    If sTranslatedFolder.Equals("") Then
                        'continue
                    Else
                        If CheckFolderExist(oCheckRootFolderCollection, sTranslatedFolder) = True Then
                            oGetFolder = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                            _oClientContext.Load(oGetFolder.RootFolder)
                            _oClientContext.ExecuteQuery()
                            ' Each found segment is addressed directly below the library root URL
                            ' rather than below the previous segment, while its subfolders still
                            ' become the collection the next segment is checked against.
                            oCheckRootFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + _
                                                                                               oGetFolder.RootFolder.ServerRelativeUrl + _
                                                                                               "/" + sTranslatedFolder)
                            Console.WriteLine(sSPSiteURI + oGetFolder.RootFolder.ServerRelativeUrl + _
                                                                                               "/" + sTranslatedFolder)
                            oCheckRootFolderCollection = oCheckRootFolder.Folders
                            _oClientContext.Load(oCheckRootFolder)
                            _oClientContext.Load(oCheckRootFolderCollection)
                            _oClientContext.ExecuteQuery()
                        Else
                            ' The first segment CheckFolderExist does not find ends the check;
                            ' nothing is created.
                            Return False
                        End If
                    End If
                Next

                oCheckRootFolder = Nothing

                Return True
            Catch SPClientServiceException As Microsoft.SharePoint.Client.ServerException
                Console.WriteLine("Sharepoint - Cannot find folder, please try again later ... error: " & SPClientServiceException.Message, EventLogEntryType.Error, 12009)
                oCheckRootFolder = Nothing
            Catch ex As Exception
                Console.WriteLine("General sharepoint - error: " & ex.Message, EventLogEntryType.Error, 12009)
                oCheckRootFolder = Nothing
            End Try

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Console.WriteLine("Sharepoint - ValidateFolderOnRemoteServer error..." & ex.Message, EventLogEntryType.Error, 12006)
            Return False
        End Try

        ' Reached only after an exception in the walk has been printed.
        Return False
    End Function


    Private Function CheckURI(ByVal inURI As String) As String
        If inURI.Contains("http://") Or inURI.Contains("https://") Then
            Return inURI
        Else
            Return "http://" & inURI
        End If
    End Function

    ''' <summary>
    ''' Lists every item below one folder of the chosen library with a single CAML query,
    ''' inRootFolderName naming that folder under the library root. Returns the ListItem objects in
    ''' an ArrayList, an empty list when there is no context, and Nothing after an exception.
    ''' </summary>
    Friend Function GetRemoteFolderList(ByVal inDocumentLibraryPath As String, _
                                        ByVal inRootFolderName As String) As ArrayList

        'inDocumentLibraryPath - is the name of the folder within root.
        'inRootFolderName - wiz root or library

        GetRemoteFolderList = Nothing
        Dim sTargetLibrary As String = ""
        Dim oDocumentLibraryList As List = Nothing
        Dim oCamlQuery As CamlQuery = Nothing
        Dim collListItem As ListItemCollection = Nothing
        Dim item As ListItem = Nothing
        Dim aItems As New ArrayList

        Try

            If iUSECustomRootFolder = 1 Then
                'use custom root folder - /WorkingFolder
                sTargetLibrary = sSPCustomRootFolder
            Else
                'use use documents
                sTargetLibrary = "Documents"
            End If

            If Not _oClientContext Is Nothing Then
                _oClientWeb = _oClientContext.Web
                oDocumentLibraryList = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                _oClientContext.Load(oDocumentLibraryList.RootFolder)
                _oClientContext.ExecuteQuery()

                oCamlQuery = New CamlQuery()
                ' FolderServerRelativeUrl limits the query to that folder, and
                ' Scope='RecursiveAll' with an empty Query returns files and folders at every
                ' depth below it; library root "/sites/team/Shared Documents" with "Projects"
                ' queries "/sites/team/Shared Documents/Projects".
                oCamlQuery.FolderServerRelativeUrl = oDocumentLibraryList.RootFolder.ServerRelativeUrl + "/" + inRootFolderName
                oCamlQuery.ViewXml = "<View Scope='RecursiveAll'><Query /></View>"

                collListItem = oDocumentLibraryList.GetItems(oCamlQuery)

                _oClientContext.Load(collListItem)
                _oClientContext.ExecuteQuery()

                ' Title, FileDirRef (the containing folder) and FileRef (the item's own URL) are
                ' printed, and the loaded ListItem objects themselves are stored, so callers read
                ' their fields from the list.
                For Each item In collListItem
                    System.Console.WriteLine("title: " & item("Title"))
                    System.Console.WriteLine("Folder: " & item("FileDirRef") & vbCrLf & " File:" & item("FileRef"))
                    aItems.Add(item)
                Next
            End If

            Return aItems
        Catch ex As Exception
            System.Console.WriteLine("Sharepoint - GetRemoteFolderList, Cannot find folder, please try again later ... error: " & ex.Message, EventLogEntryType.Error, 12009)
            ' Exit Function leaves the function value at the Nothing set at the start; the Finally
            ' block still runs.
            Exit Function
        Finally
            ' The other methods each reassign _oClientWeb from the context before use, so clearing
            ' it here does not affect them.
            oDocumentLibraryList = Nothing
            _oClientWeb = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Collects server-relative folder URLs for the segments of inFolderPath, adding one or two
    ''' levels below each found folder that holds items. Returns the list when it has entries; an
    ''' empty result, a failed connect or any exception gives Nothing.
    ''' </summary>
    Friend Function GetRemoteFolderList(ByVal inFolderPath As String) As ArrayList
        Dim oFolderPath As String = inFolderPath
        Dim sTargetLibrary As String = ""

        GetRemoteFolderList = New ArrayList

        Dim oSPFolder As List
        Dim oFolder As Folder = Nothing
        Dim oFolderCollection As FolderCollection = Nothing

        Try

            If iUSECustomRootFolder = 1 Then
                'use custom root folder - /WorkingFolder
                sTargetLibrary = sSPCustomRootFolder
            Else
                'use use documents
                sTargetLibrary = "Documents"
            End If

            System.Console.WriteLine("Sharepoint - Initialising Client Context ... initializing", EventLogEntryType.Information, 12007)

            ' Connects on demand with the stored settings; a failed connect returns Nothing after
            ' a message box.
            If _oClientContext Is Nothing Then
                System.Console.WriteLine("Sharepoint - Client Context is not initialized ... initializing", EventLogEntryType.Information, 12007)
                If ConnectToSharepoint() = False Then
                    MsgBox("Cannot connect to sharepoint, please check the internet connection and/or your sharepoint details")
                    Return Nothing
                End If
            End If

            System.Console.WriteLine("Sharepoint - Client Context ... initilized", EventLogEntryType.Information, 12007)

            Try
                _oClientWeb = _oClientContext.Web
                oSPFolder = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                oFolderCollection = oSPFolder.RootFolder.Folders
                _oClientContext.Load(oFolderCollection)
                _oClientContext.ExecuteQuery()

                System.Console.WriteLine("Sharepoint - folder search: " + oFolderPath, EventLogEntryType.Information, 12007)

                Dim aSharepointSplitChar As String() = oFolderPath.Split(aSplitParameters, StringSplitOptions.None)

                For Each sTranslatedFolder As String In aSharepointSplitChar
                    If sTranslatedFolder.Equals("") Then
                        'continue
                    Else

                        ' Segments CheckFolderExist does not find are passed over with nothing
                        ' added; found ones are addressed directly under the library root, as in
                        ' ValidateFolderOnRemoteServer.
                        If CheckFolderExist(oFolderCollection, sTranslatedFolder) = True Then

                            oSPFolder = _oClientWeb.Lists.GetByTitle(sTargetLibrary)
                            _oClientContext.Load(oSPFolder.RootFolder)
                            _oClientContext.ExecuteQuery()

                            System.Console.WriteLine(sSPSiteURI + oSPFolder.RootFolder.ServerRelativeUrl + _
                                                                                                   "/" + sTranslatedFolder)

                            oFolder = _oClientContext.Web.GetFolderByServerRelativeUrl(sSPSiteURI + oSPFolder.RootFolder.ServerRelativeUrl + _
                                                                                                   "/" + sTranslatedFolder)
                            ' Loading the folder fills ItemCount, the number of items it holds,
                            ' which decides whether its subfolders are examined.
                            _oClientContext.Load(oFolder)
                            _oClientContext.ExecuteQuery()

                            System.Console.WriteLine(oFolder.Name & " : " & oFolder.ItemCount)


                            ' A folder with items adds its own URL, then each subfolder: one with
                            ' children adds those children's URLs, one without adds its own.
                            ' "\Projects" holding A (containing A1) and an empty B gives
                            ' ".../Projects", ".../Projects/A/A1" and ".../Projects/B".
                            ' oFolderCollection also moves to this folder's subfolders for the
                            ' next segment.
                            If oFolder.ItemCount > 0 Then
                                Try
                                    System.Console.WriteLine(oFolder.ServerRelativeUrl)
                                    GetRemoteFolderList.Add(oFolder.ServerRelativeUrl)
                                    oFolderCollection = oFolder.Folders
                                    _oClientContext.Load(oFolderCollection)
                                    _oClientContext.ExecuteQuery()

                                    If Not oFolderCollection Is Nothing Then

                                        For Each SPFolder As Folder In oFolderCollection
                                            ' FindSubFolder loads SPFolder.Folders and runs the
                                            ' query, so the Count test and the loop below read
                                            ' fetched data.
                                            Call FindSubFolder(_oClientContext, SPFolder)
                                            If SPFolder.Folders.Count > 0 Then
                                                For Each SubSPFolder As Folder In SPFolder.Folders
                                                    GetRemoteFolderList.Add(SubSPFolder.ServerRelativeUrl)
                                                    System.Console.WriteLine(SubSPFolder.ServerRelativeUrl)
                                                Next
                                            Else
                                                GetRemoteFolderList.Add(SPFolder.ServerRelativeUrl)
                                                System.Console.WriteLine(SPFolder.ServerRelativeUrl)
                                            End If
                                        Next

                                    End If
                                Catch ex As Exception

                                End Try

                            Else
                                ' A folder with no items adds only its own URL and leaves the
                                ' collection for the next segment unchanged.
                                GetRemoteFolderList.Add(oFolder.ServerRelativeUrl)
                            End If

                        End If
                    End If
                Next

                oFolder = Nothing

                ' An empty result falls through to Return Nothing rather than returning an empty
                ' list.
                If GetRemoteFolderList.Count > 0 Then
                    Return GetRemoteFolderList
                End If

            Catch SPClientServiceException As Microsoft.SharePoint.Client.ServerException
                System.Console.WriteLine("Sharepoint - Cannot find folder, please try again later ... error: " & SPClientServiceException.Message, EventLogEntryType.Error, 12009)
                oFolder = Nothing
            Catch ex As Exception
                System.Console.WriteLine("General sharepoint - error: " & ex.Message, EventLogEntryType.Error, 12009)
                oFolder = Nothing
            End Try

            Return Nothing
        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
            System.Console.WriteLine("Sharepoint - ValidateFolderOnRemoteServer error..." & ex.Message, EventLogEntryType.Error, 12006)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Loads _inFolder.Folders, prints each subfolder URL and recurses into those that report
    ''' subfolders, with one ExecuteQuery per folder visited, so recursion depth follows folder
    ''' depth. An exception is printed and ends the loop at that level only; the caller's loop
    ''' carries on.
    ''' </summary>
    Friend Sub FindSubFolder(ByVal _inClientContext As ClientContext, _
                             ByVal _inFolder As Folder)

        Dim _aFolders As New ArrayList
        Dim _oFolder As Folder

        Try
            ' The load must run through ExecuteQuery before the collection can be enumerated.
            _inClientContext.Load(_inFolder.Folders)
            _inClientContext.ExecuteQuery()
            For Each _oFolder In _inFolder.Folders
                _aFolders.Add(_oFolder.ServerRelativeUrl)
                System.Console.WriteLine(_oFolder.ServerRelativeUrl)
                If _oFolder.Folders.Count > 0 Then
                    FindSubFolder(_inClientContext, _oFolder)
                End If
            Next

        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
            System.Console.WriteLine("Sharepoint - FindSubFolder error..." & ex.Message, EventLogEntryType.Error, 12006)
        End Try

    End Sub

    ''' <summary>
    ''' Connects with the stored site details (the SharePoint settings read at start-up).
    ''' </summary>
    Friend Function ConnectToSharepoint() As Boolean
        ' VB names are case-insensitive, so sSPSiteUri is this class's own sSPSiteURI field;
        ' sSPUsername and sSPPassword are separate from the sSiteUname and sSitePassword fields.
        Return ConnectToSharepoint(sSPSiteUri, sSPUsername, sSPPassword)
    End Function

    ''' <summary>
    ''' Creates the client context for the site with the user's credentials and loads its web;
    ''' ISCONNECTED tells whether that succeeded.
    ''' </summary>
    Friend Function ConnectToSharepoint(ByVal inURI As String, ByVal inUser As String, ByVal inPassword As String) As Boolean
        ' Cleared first so a failed attempt leaves ISCONNECTED False even after an earlier
        ' success.
        _ConnectToSharePoint = False
        Try
            ' The address and credentials are stored before the attempt, so they hold the latest
            ' values even if it fails; UploadDocument reuses the credentials for SaveBinaryDirect.
            sSPSiteURI = CheckURI(inURI)
            sSiteUname = inUser
            sSitePassword = inPassword
            _oClientContext = New ClientContext(sSPSiteURI)
            _oClientContext.Credentials = New NetworkCredential(inUser, inPassword)
            _oClientWeb = _oClientContext.Web
            ' Loading the web and running ExecuteQuery is the round trip that shows the address
            ' and credentials work; any exception from it lands in the handler below.
            _oClientContext.Load(_oClientWeb)
            _oClientContext.ExecuteQuery()
            _ConnectToSharePoint = True
        Catch ex As Exception
            System.Console.WriteLine("Sharepoint - ConnectToSharepoint error..." & ex.Message)
            ' With the context back to Nothing, ValidateFolderOnRemoteServer and the one-argument
            ' GetRemoteFolderList try to connect again, while the other methods report the missing
            ' context or return an empty result.
            _oClientContext = Nothing
        End Try
        Return _ConnectToSharePoint
    End Function

#End Region

#End Region

End Class
