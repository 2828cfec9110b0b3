' Acts as a client for a remote document-sharing web service: it logs in, uploads a local file in
' chunks, downloads whole webspace folder trees to a local destination, and creates webspaces,
' folders, categories and users. Construction fetches the site's service details, sets up the
' service endpoint and logs in, leaving a session id in the shared oWebServiceSettings that the
' service calls below pass along. Webspace listings flow from GetWebSpaces through
' PopulateWebSpaces into the awebSpaces tree and then into a folderInfo.xml cache, which
' CommencingDownload reads back to drive per-file downloads through DownloadFile. Uploads and
' downloads share the chunk size, retry limit and byte counters held in fields, so whoever starts
' a transfer sets those fields first. Many failures are caught and turned into console output,
' message boxes or return values rather than thrown.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports Obdeno.SCMClient.Data.SCMService
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports System.Xml
Imports Obdeno.SCMClient.Data


''' <summary>
''' Each instance holds one logged-in session plus the state of the current upload or download;
''' transfers on one instance share the same counter and chunk fields.
''' </summary>
Public Class SCMCCHClass

    ''' <summary>
    ''' Credentials and site URL given to the constructor; the protected UploadFile and DownloadFile
    ''' send its AdminUsername to the service when a transfer starts.
    ''' </summary>
    Private oLoginProperties As LoginProperties
    ''' <summary>
    ''' Session state sent with the service calls: ProcessLogin fills SessionID, ConnectServer fills
    ''' site data, site folder, site URL and client version, and the notify step of the protected
    ''' UploadFile rewrites SiteURL.
    ''' </summary>
    Private oWebServiceSettings As Obdeno.SCMClient.Data.SCMService.WebServiceSettings
    ''' <summary>
    ''' Outcome of the login done by the constructor.
    ''' </summary>
    Private oResult As Obdeno.SCMClient.Data.LoginResult
    ''' <summary>
    ''' Endpoint address read from the site details by ConnectServer; WebService builds each proxy
    ''' on it, so it has to be set before any service call.
    ''' </summary>
    Private sWebServicePath As String
    Private oSyncWorkerUpload As Obdeno.SCMClient.Data.SyncWorkerUpload
    ''' <summary>
    ''' Upload description filled by the public UploadFile; the parameterless CheckLocalFileHash
    ''' reads its path and name, so resume hashing looks at this object's file.
    ''' </summary>
    Private oSyncUploadObject As Obdeno.SCMClient.Data.SyncObject
    ''' <summary>
    ''' Download description reused for each file in CommencingDownload, set to Nothing after each
    ''' file and recreated for the next one.
    ''' </summary>
    Private oSyncDownloadObject As Obdeno.SCMClient.Data.SyncObject
    Private oSCMServiceClient As SCMServiceProxy
    ''' <summary>
    ''' Webspace entities built by PopulateWebSpaces, each holding its own folder tree;
    ''' RetrieveWebSpaces and GetFolderIdFromName read it.
    ''' </summary>
    Private awebSpaces As ArrayList
    ''' <summary>
    ''' Flat list of every folder of every webspace, in the order PopulateFolders adds them.
    ''' </summary>
    Private awebSpaceFolders As ArrayList
    ''' <summary>
    ''' File names gathered by GetWebSpaceFiles; created on first use and appended to by each call,
    ''' so it keeps names from earlier calls.
    ''' </summary>
    Private aWebspaceFiles As ArrayList = Nothing
    ''' <summary>
    ''' Bytes per chunk for the current transfer; the public UploadFile and CommencingDownload set
    ''' it to 48 KiB (49152 bytes), and CommencingDownload sets it back to 0 after each file.
    ''' </summary>
    Private _chunkSize As Integer
    Private _autoSetChunkSize As Boolean = False
    Private _includeHashVerification As Boolean
    Private _maxRetries As Integer
    Private _preferredTransferDuration As Object
    ''' <summary>
    ''' Offset of the next upload chunk: it starts at the byte count the server already holds (or 0
    ''' when not resumed) and grows by each appended chunk.
    ''' </summary>
    Private _sentBytes As Long
    ''' <summary>
    ''' Expected size of the file being downloaded; the download loop runs until the write position
    ''' reaches it.
    ''' </summary>
    Private _downloadBytes As Long
    ''' <summary>
    ''' Hash of a prefix of a local file, compared with the server's hash to decide whether a
    ''' transfer can resume.
    ''' </summary>
    Private _localFileHash As String
    ''' <summary>
    ''' Disk-space figures taken from the listing's sitedata table; the used amount is kept in
    ''' megabytes.
    ''' </summary>
    Private _diskSpacePlanned As Integer
    Private _totalDiskSpaceUsed As Long

    ''' <summary>
    ''' Form that DownloadFile and CommencingDownload write progress and errors to; it is set
    ''' through InitDownload, so those methods need InitDownload to have run.
    ''' </summary>
    Private oDisplayForm As DownloadForm

    ''' <summary>
    ''' Login runs inside the constructor. A refused login or a web error does not throw; it is
    ''' recorded in oResult and written to the console. Any other failure to reach the web service
    ''' (an empty service path, a missing certificate, a failed ping) is thrown to the caller.
    ''' </summary>
    Public Sub New(ByVal inSiteUrl As String, ByVal inUser As String, ByVal inPassword As String)
        oLoginProperties = New LoginProperties(inUser, inPassword, inSiteUrl)
        oWebServiceSettings = New Obdeno.SCMClient.Data.SCMService.WebServiceSettings

        ' Both transfer descriptions exist from the start; the public UploadFile and
        ' CommencingDownload recreate them only when they have been cleared.
        oSyncUploadObject = New SyncObject(SyncObject.SyncObjectType.Upload)
        oSyncDownloadObject = New SyncObject(SyncObject.SyncObjectType.Download)
        oSyncWorkerUpload = New Obdeno.SCMClient.Data.SyncWorkerUpload

        'logging in
        oResult = ProcessLogin(inUser, inPassword, inSiteUrl)
        Console.WriteLine(oResult.Message)
        Console.WriteLine(oResult.ToString())
    End Sub

    ''' <summary>
    ''' ConnectServer runs first because it sets the service path and site settings the login call
    ''' depends on. The returned LoginResult type tells a URL error, a certificate or credential
    ''' error, a version error or success.
    ''' </summary>
    Private Function ProcessLogin(ByVal user As String, ByVal password As String, ByVal siteURL As String) As Obdeno.SCMClient.Data.LoginResult

        Dim connectMessage = ConnectServer(siteURL)
        Console.WriteLine("Server connection established")
        ' A non-empty text from ConnectServer is its error message, so the login is not attempted
        ' and the text is passed on.
        If connectMessage.Length > 0 Then
            Return New Obdeno.SCMClient.Data.LoginResult(Obdeno.SCMClient.Data.LoginResultType.Login_URL_Error, connectMessage)
        End If

        Console.WriteLine("Authenticating Login Details")

        Dim xml As XmlNode = Nothing
        Try
            ' The service answers with an XML node whose /Login element holds the session id, or
            ' the text "False" when the credentials are refused.
            xml = WebService.Login(oWebServiceSettings, user, password)
        Catch ex As Exception

            Console.WriteLine("***Login Error")

            Console.WriteLine(ex.Message)

            If (ex.InnerException IsNot Nothing) Then
                Console.WriteLine(ex.InnerException.Message)
            End If

            ' The exception is classified only by its message text; the certificate test comes
            ' first, so a message containing both phrases is reported as a certificate problem.
            If ex.Message.Contains("Certificate") Then
                Return New Obdeno.SCMClient.Data.LoginResult(Obdeno.SCMClient.Data.LoginResultType.Login_Login_Error, "The Certificate does not seem to be installed.")
            End If

            If ex.Message.Contains("Update Required") Then
                Return New Obdeno.SCMClient.Data.LoginResult(Obdeno.SCMClient.Data.LoginResultType.Login_Version_Error, ex.Message)
            End If

            Return New Obdeno.SCMClient.Data.LoginResult(Obdeno.SCMClient.Data.LoginResultType.Login_Login_Error, "Login Failed")
        End Try

        Dim element As XmlNode = xml.SelectSingleNode("/Login")

        ' A missing /Login element and the text "False" both count as refused credentials and fall
        ' through to the last return.
        If (element IsNot Nothing) AndAlso (element.InnerText <> "False") Then
            oWebServiceSettings.SessionID = element.InnerText

            ' On success the user name and the encrypted password are written to the application
            ' settings and saved, so they persist beyond this instance.
            Obdeno.SCMClient.Data.Properties.Settings.Default.ScmUser = user
            Obdeno.SCMClient.Data.Properties.Settings.Default.ScmPassword = Obdeno.SCMClient.Data.SCMClientUtilities.EncryptPassword(password)
            Obdeno.SCMClient.Data.Properties.Settings.Default.Save()
            Dim versionnode = xml.SelectSingleNode("/Version")
            ' A missing /Version element is printed as 0.
            Console.WriteLine("SecureArea Version: {0}", If(versionnode IsNot Nothing, Convert.ToInt32(versionnode.InnerText), 0))
            Return New Obdeno.SCMClient.Data.LoginResult(Obdeno.SCMClient.Data.LoginResultType.Login_Success, String.Empty)
        End If

        Return New Obdeno.SCMClient.Data.LoginResult(Obdeno.SCMClient.Data.LoginResultType.Login_Login_Error, "Login Failed. The specified Username/password combination is incorrect")
    End Function

    ''' <summary>
    ''' Returns an empty string when the site's details were read (or the request returned no
    ''' document) and an error message for a WebException; any other exception propagates to the
    ''' constructor's caller.
    ''' </summary>
    Private Function ConnectServer(ByVal siteURL As String) As String
        Dim webServicePath As String = String.Empty

        ' get config from SCM site
        Console.WriteLine("Getting server Details for {0}", siteURL)
        Dim nodes As XmlDocument
        Try
            ' The details document is read for /xml/webservice, /xml/data and /xml/sitepath; each
            ' missing element becomes an empty string.
            nodes = SCMClientUtilities.InetXMLRequest(GetSCMDetailUrl(siteURL))
            Console.WriteLine("Server Details retrieved for {0}", siteURL)
        Catch ex As System.Net.WebException
            Console.WriteLine("*******************InetXMLRequest Error**********************")
            Console.WriteLine("Error getting server Details for {0}", siteURL)
            Console.WriteLine(ex.ToString())
            Return String.Format("Error connecting to website. Secure Client Manager could not access the website ""{0}""", siteURL)
        End Try
        Try
            If nodes IsNot Nothing Then
                Dim node As XmlNode = nodes.SelectSingleNode("/xml/webservice")
                webServicePath = If(node IsNot Nothing, node.InnerText, String.Empty)
                ' Stored before ResetService and Ping because WebService builds its endpoint from
                ' this field; an empty path fails when the endpoint Uri is built, and that error
                ' is not a WebException.
                sWebServicePath = webServicePath
                SCMServiceFactory.ResetService()

                ' The ping shows the service answers before any site settings are recorded; a
                ' WebException here returns the web-service error message.
                WebService.Ping()

                Dim xmlSiteData As XmlNode = nodes.SelectSingleNode("/xml/data")
                oWebServiceSettings.SiteData = If(xmlSiteData IsNot Nothing, xmlSiteData.InnerText, String.Empty)
                Dim xmlSitePath As XmlNode = nodes.SelectSingleNode("/xml/sitepath")
                If xmlSitePath Is Nothing Then
                    oWebServiceSettings.SiteFolder = String.Empty
                Else
                    oWebServiceSettings.SiteFolder = xmlSitePath.InnerText
                End If

                oWebServiceSettings.SiteURL = siteURL
                Dim appVersion As Integer = CInt(oWebServiceSettings.[GetType]().Assembly.GetName().Version.ToString().Replace(".", "")) / 10
                oWebServiceSettings.ClientVersion = appVersion

            End If
        Catch ex As System.Net.WebException
            Return String.Format("Error connecting to web service. Secure Client Manager could not access the web service ""{0}""", webServicePath)
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Turns a site URL into the address of its details endpoint: one trailing slash is removed,
    ''' then the fixed service path and the URL's host name are appended, so a site whose host is h
    ''' gets a request path ending in /SCMDetail/h/. An empty or null input is returned unchanged.
    ''' </summary>
    Private Function GetSCMDetailUrl(ByVal siteUrl As String) As String
        If Not String.IsNullOrEmpty(siteUrl) Then

            If siteUrl.Substring((siteUrl.Length - 1), 1) = "/" Then
                siteUrl = siteUrl.Substring(0, (siteUrl.Length - 1))
            End If
            ' A relative or malformed URL makes the Uri constructor throw; that UriFormatException
            ' is not a WebException, so it passes out of ConnectServer.
            Dim tmpURI As System.Uri = New System.Uri(siteUrl)
            Dim host As String = tmpURI.Host
            siteUrl = String.Format("{0}/admin/securearea/secureareaservice.svc/SCMDetail/{1}/", siteUrl, host)
        End If

        Return siteUrl
    End Function

    ''' <summary>
    ''' Every call builds a new proxy from the current settings. If construction throws, the message
    ''' is logged and the exception goes on to the caller.
    ''' </summary>
    Private Function WebService() As ISCMService
        ' The DNS identity and the certificate subject below must match the service's certificate.
        ' The certificate is looked up by subject in the local machine's TrustedPeople store, and
        ' its absence surfaces as the lookup's error, thrown from here to the first call.
        Dim serviceIdentity As EndpointIdentity = EndpointIdentity.CreateDnsIdentity("Obdeno Secure Client Manager")
        ' The endpoint is rebuilt on every call from sWebServicePath, so a change to that field
        ' takes effect on the next call.
        Dim serviceEndpoint As EndpointAddress = New EndpointAddress(New Uri(sWebServicePath), serviceIdentity, New System.ServiceModel.Channels.AddressHeaderCollection())

        Dim factory As SCMServiceProxy = Nothing
        Try
            factory = New SCMServiceProxy(CreateAnonymousForCertificateBinding(), serviceEndpoint)
            ' Proxy credentials are applied only when the proxy is switched on and both user name
            ' and password are set; the stored password is decrypted first.
            If Globals.AppSettings.UseProxy AndAlso Not String.IsNullOrEmpty(Globals.AppSettings.ProxyUsername) AndAlso Not String.IsNullOrEmpty(Globals.AppSettings.ProxyPassword) Then
                factory.ClientCredentials.UserName.UserName = Globals.AppSettings.ProxyUsername
                factory.ClientCredentials.UserName.Password = SCMClientUtilities.DecryptPassword(Globals.AppSettings.ProxyPassword)
            End If
            factory.ClientCredentials.ServiceCertificate.SetScopedCertificate(StoreLocation.LocalMachine, StoreName.TrustedPeople, X509FindType.FindBySubjectDistinguishedName, "CN=Obdeno Secure Client Manager, O=Obdeno", factory.Endpoint.ListenUri)
            If factory Is Nothing Then
                Console.WriteLine("Getting WebService Object")
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Throw
        End Try
        Return factory
    End Function

    ''' <summary>
    ''' Builds a custom binding with message security for an anonymous client talking to a
    ''' certificate-authenticated service, using text encoding over HTTP. The elements are added
    ''' security first, encoding next and transport last, the order a custom binding stack needs.
    ''' </summary>
    Private Shared Function CreateAnonymousForCertificateBinding() As System.ServiceModel.Channels.Binding
        Dim bindingElements As New BindingElementCollection()
        ' Complete Binding stack with transport, encoding, security and other elements
        bindingElements.Add(SecurityBindingElement.CreateAnonymousForCertificateBindingElement())
        bindingElements.Add(New TextMessageEncodingBindingElement())
        Dim bindingElementTransportBinding As New HttpTransportBindingElement()
        ' Raised to Int32.MaxValue so large responses such as whole listings or download chunks
        ' are not refused by the transport's default size limit.
        bindingElementTransportBinding.MaxReceivedMessageSize = 2147483647
        If Globals.AppSettings.UseProxy Then
            ' An explicit proxy address is used only when a host is set and the port is not
            ' Nothing (zero for a numeric port); otherwise the system default proxy stays in
            ' effect.
            If Not String.IsNullOrEmpty(Globals.AppSettings.ProxyHost) AndAlso Not Globals.AppSettings.ProxyPort = Nothing Then
                bindingElementTransportBinding.UseDefaultWebProxy = False

                Dim strProxyServer As String
                strProxyServer = String.Format("{0}:{1}", Globals.AppSettings.ProxyHost, Globals.AppSettings.ProxyPort)
                bindingElementTransportBinding.ProxyAddress = New Uri(strProxyServer)
            End If
            ' Keep-alive is changed only under the proxy setting; without it the transport default
            ' applies.
            bindingElementTransportBinding.KeepAliveEnabled = Not Globals.AppSettings.DisableKeepAlives
        End If
        bindingElements.Add(bindingElementTransportBinding)
        Return New CustomBinding(bindingElements)
    End Function

    ''' <summary>
    ''' Update webspace category name and put under new parent folder.
    ''' </summary>
    ''' <param name="inWebspaceId"></param>
    ''' <param name="inCatId"></param>
    ''' <param name="inCatName"></param>
    ''' <param name="inParentId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function UpdateCategory(ByVal inWebspaceId As String, ByVal inCatId As String, ByVal inCatName As String, ByVal inParentId As String) As String
        Dim returnValue As Integer = 0
        Try
            'webspaceID name categoryID newParentCategory

            WebService.UpdateWebSpaceCategory(oWebServiceSettings, inWebspaceId, inCatId, inCatName, inParentId)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Public entry point for an upload: it checks the file and the notification options, fills
    ''' oSyncUploadObject, sets the transfer fields and hands over to the protected overload. A
    ''' failure, including the overload's retry exhaustion or a missing notification path, ends as a
    ''' console message and False.
    ''' </summary>
    Public Function UploadFile(ByVal inPath As String, ByVal inFileCategory As String, ByVal inWebSpace As String, ByVal inFilename As String, _
                   Optional ByVal inFileDecriptions As String = "", _
                    Optional ByVal inValidStartDate As Date = #12:00:00 AM#, _
                    Optional ByVal inValidEndDate As Date = #12:00:00 AM#, _
                    Optional ByVal inNotifyiUpload As Boolean = False, _
                    Optional ByVal inSCMDocumentUploadPath As String = "" _
    ) As Boolean

        Dim fileSize As Long
        SCMClientUtilities.GetFileSize(fileSize)

        Try
            Dim oFileInfo As System.IO.FileInfo
            ' A missing file returns False at once, before the notification options are checked.
            If IO.File.Exists(inPath) Then
                oFileInfo = New System.IO.FileInfo(inPath)
                fileSize = oFileInfo.Length
                Dim fileBytes(Me._chunkSize - 1) As Byte
            Else
                Return False
            End If

            If inNotifyiUpload Then
                ' Notification needs a document path; the exception thrown here is caught by the
                ' outer handler and becomes False.
                If inSCMDocumentUploadPath = "" Then
                    Throw New Exception("SCM document path needed to sent notification email")
                End If

            End If

            If oSyncUploadObject Is Nothing Then
                oSyncUploadObject = New SyncObject(SyncObject.SyncObjectType.Upload)
            End If

            oSyncUploadObject.Title = inFilename
            oSyncUploadObject.FilePath = oFileInfo.DirectoryName
            oSyncUploadObject.MasterFileName = oFileInfo.Name
            oSyncUploadObject.CategoryID = inFileCategory
            oSyncUploadObject.WebSpaceID = inWebSpace
            oSyncUploadObject.Description = inFileDecriptions

            ' Both dates need a year after 1900 to be used; the optional defaults (midnight of
            ' year 1) fail that test, so an omitted or half-given range becomes now until the
            ' fixed far end date below.
            If (inValidStartDate.Year > 1900) And (inValidEndDate.Year > 1900) Then
                oSyncUploadObject.ValidStartDate = inValidStartDate
                oSyncUploadObject.ValidEndDate = inValidEndDate
            Else
                oSyncUploadObject.ValidStartDate = Now
                oSyncUploadObject.ValidEndDate() = New Date(2099, 1, 1)
            End If

            ' These fields have to be set before the protected UploadFile runs, since it sizes its
            ' buffer and its resume threshold from _chunkSize: 48 KiB chunks, hash checking on,
            ' and up to 50 failed appends per file.
            Me._autoSetChunkSize = True
            Me._chunkSize = (1024 * 48)
            Me._includeHashVerification = True
            Me._maxRetries = 50
            Me._preferredTransferDuration = (1000 * 3)
            Try
                ' Resolves to the protected overload because the first argument is a SyncObject.
                Return UploadFile(oSyncUploadObject, inNotifyiUpload, inSCMDocumentUploadPath)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                Return False
            End Try
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Uploads in chunks: InitUpload reports how much of the file the server already holds and that
    ''' part's hash, chunks are appended from the agreed offset, CommitUpload finalises the file
    ''' with title, description and validity dates, and NotifyUploads optionally follows. The local
    ''' file is found from the object's FilePath and MasterFileName.
    ''' </summary>
    Protected Function UploadFile(ByVal syncObject As SyncObject, _
                                  Optional ByVal inNotifyUpload As Boolean = False, _
                                  Optional ByVal inSCMDocumentFilePath As String = "" _
                                ) As Boolean
        Console.WriteLine("Upload File commencing ...")
        Dim completeSentBytes As Long
        Dim sFilePath As String = syncObject.FilePath
        Dim oFileInfo As System.IO.FileInfo = New System.IO.FileInfo(sFilePath + "\" + syncObject.MasterFileName)
        Dim fileSize As Long = oFileInfo.Length
        Dim numberOfChunks As Integer
        Dim timeOutset As Integer
        Dim errorCounts As Integer
        ' The server's answer carries a status, the byte count it already holds under this name,
        ' and the hash of those bytes.
        Dim xnode As XmlNode = WebService.InitUpload(oWebServiceSettings, syncObject.MasterFileName, syncObject.WebSpaceID, syncObject.CategoryID, oLoginProperties.AdminUsername)

        Dim result As New InitUploadResult(xnode)
        ' invalidCategory means the intended destination folder does not exist, and nothing is
        ' uploaded.
        If result.Status <> InitUploadStatus.invalidCategory Then
            Dim filesizeResult As Long = result.FileSize
            _sentBytes = filesizeResult
            Console.WriteLine("Commencing upload exisiting file with file size: {0}", _sentBytes.ToString())
            Using fs As FileStream = New System.IO.FileStream(oFileInfo.FullName, FileMode.Open, FileAccess.Read)
                ' Not all of the file is uploaded yet, determine the next chunk from
                ' our end.
                Dim currentChunkLength As Integer = 0
                ' Resume only when the server holds at least three chunks (147456 bytes at 48 KiB)
                ' and the hash of the local file's first _sentBytes bytes, set just above to the
                ' server's count, matches; otherwise the upload restarts from byte 0. With hash
                ' checking off the size test alone decides.
                If ((filesizeResult >= (3 * Me._chunkSize)) AndAlso Me.CheckLocalFileHash(result.FileHash)) Then
                    fs.Position = filesizeResult
                Else
                    _sentBytes = 0
                    filesizeResult = 0
                End If

                ' Example with 48 KiB chunks and a 100000-byte file sent from scratch: reads of
                ' 49152, 49152 and 1696 bytes are appended at offsets 0, 49152 and 98304, then a
                ' read of 0 ends the loop.
                Dim fileBytes() As Byte = New Byte(Me._chunkSize - 1) {}
                currentChunkLength = fs.Read(fileBytes, 0, Me._chunkSize)
                Console.WriteLine("FileBytes = {0}", fileSize)
                Console.WriteLine("State = Uploading")
                Console.WriteLine("FileTitle = {0}", syncObject.Title)
                While (currentChunkLength > 0)
                    Try
                        ' Only the first currentChunkLength bytes of the buffer count, and the
                        ' offset is _sentBytes, which advances only after the append succeeds.
                        WebService.AppendChunk(New AppendChunkRequest(oWebServiceSettings, syncObject.MasterFileName, fileBytes, _sentBytes, currentChunkLength))

                        Console.WriteLine("UploadFile Chunk Appended Bytes={0}", currentChunkLength.ToString())

                        Me.CheckChunkSize()

                        ' If CheckChunkSize changed _chunkSize, the buffer is reallocated to the
                        ' new size before the next read.
                        If fileBytes.Length <> Me._chunkSize Then
                            fileBytes = New Byte(Me._chunkSize - 1) {}
                        End If

                        _sentBytes += currentChunkLength
                        Console.WriteLine("SentBytes = {0}", _sentBytes)
                        Console.WriteLine("Complete Sent Bytes = {0}", completeSentBytes)
                    Catch ex As Exception
                        ' The failure count covers the whole file and is never reset, so 50
                        ' failures spread over many chunks also end the upload.
                        timeOutset += 1
                        If (timeOutset >= Me._maxRetries) Then
                            fs.Close()
                            ' Before giving up, the server is told to drop the partial upload
                            ' along with the bytes sent in this session; the ApplicationException
                            ' then reaches the public UploadFile, which turns it into False.
                            WebService.AbortUpload(oWebServiceSettings, oSyncUploadObject.MasterFileName, syncObject.WebSpaceID, syncObject.CategoryID, (_sentBytes - filesizeResult))
                            Throw New ApplicationException(String.Format("Error occurred during upload, too many retries." & vbLf & "{0}", ex.Message))
                        End If

                        ' Rewinds the stream so the next read returns the same chunk, which is
                        ' then sent again at the unchanged _sentBytes offset.
                        fs.Position = (fs.Position - currentChunkLength)
                    End Try

                    currentChunkLength = fs.Read(fileBytes, 0, Me._chunkSize)
                    numberOfChunks += 1
                End While
            End Using

            Console.WriteLine("UploadFile Upload Complete")


            completeSentBytes += fileSize

            Console.WriteLine("State = Verifying")


            ' The commit takes the file name from oSyncUploadObject and the other fields from
            ' syncObject; through the public UploadFile both are the same object.
            WebService.CommitUpload(oWebServiceSettings, oSyncUploadObject.MasterFileName, syncObject.WebSpaceID, syncObject.CategoryID, syncObject.Title, syncObject.Description, Date.Now, syncObject.ValidStartDate, syncObject.ValidEndDate)

            Console.WriteLine("State = Upload Commited")


            Console.WriteLine("UploadFile Upload Comitted")

            If inNotifyUpload Then
                Try
                    Console.WriteLine("Sending email notification")

                    Console.WriteLine("Sending email notification, using: " + oWebServiceSettings.SiteURL + " as Old Site URL")
                    ' Strips the service suffix from SiteURL in the shared settings before
                    ' notifying; the change stays in place for every later call on this instance.
                    oWebServiceSettings.SiteURL = Replace(oWebServiceSettings.SiteURL, "/v3/scmservice.svc", "")
                    Console.WriteLine("Sending email notification, using: " + oWebServiceSettings.SiteURL + " as New Site URL")
                    WebService.NotifyUploads(oWebServiceSettings, syncObject.WebSpaceID, New String() {inSCMDocumentFilePath})

                    Console.WriteLine("UploadFile Upload Comitted")
                Catch ex As Exception
                    Console.WriteLine(String.Format("Error occurred during notify upload." & vbLf & "{0}", ex.Message))
                    ' This is thrown after CommitUpload has returned, so a False from the public
                    ' UploadFile here does not undo the commit.
                    Throw New ApplicationException(String.Format("Error occurred during notify upload." & vbLf & "{0}", ex.Message))
                End Try
            End If
            Return True
        Else
            Console.WriteLine("State = Error")
            Console.WriteLine("FileTitle = {0}", String.Format("The intended destination folder for the file ""{0}"" does not exist!", syncObject.XmlFile))
            Return False
        End If
    End Function


    ''' <summary>
    ''' Stores the form that progress messages go to; the field is a DownloadForm, so another form
    ''' type fails the implicit conversion, the error is swallowed and the previous form stays.
    ''' </summary>
    Friend Sub SetDisplayForm(ByVal inControl As System.Windows.Forms.Form)
        Try

            oDisplayForm = inControl

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Opens the download form, links it to this object in both directions and refreshes the
    ''' folderInfo.xml cache; any exception is swallowed, and a failed refresh only means nothing is
    ''' printed.
    ''' </summary>
    Public Sub InitDownload()
        Try
            Dim inControl As New DownloadForm
            inControl.Show()

            SetDisplayForm(inControl)

            inControl.SetSCMObject(Me)
            If RetrieveWebSpaces() Then
                Console.WriteLine("New listing retrieved ...")
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Downloads one file into the destination folder chunk by chunk, resuming a matching partial
    ''' local copy. Returns True when the loop finishes; a changed file on the server or any
    ''' exception gives False, and on an exception the partial target file is deleted. The caller
    ''' sets _chunkSize, _maxRetries and _downloadBytes first, as CommencingDownload does.
    ''' </summary>
    Private Function DownloadFile(ByVal syncObject As SyncObject) As Boolean
        Dim timeOutset As Integer = 3
        Dim numberOfChunks As Integer = 0
        Dim retryCount As Integer
        Dim currentDownloadChunkPosition As Long
        Dim filestreamResult As Long
        Dim targetFilePath As String = Nothing
        Try


            ' The server-supplied folder path and file name go through GetPathInsideFolder. A
            ' name that climbs out of the destination folder throws and lands in the catch
            ' below. A local copy of at least three chunks is offered for resume by its size and
            ' hash; the server answers resume when they match the start of its file.
            targetFilePath = GetPathInsideFolder(_sDestinationPath, syncObject.FilePath, syncObject.MasterFileName)
            Dim localBytes As Long = If(File.Exists(targetFilePath), New FileInfo(targetFilePath).Length, 0)
            ' With 48 KiB chunks a local copy under 147456 bytes is ignored and reported as size 0
            ' with an empty hash, which asks the server for a fresh start.
            If localBytes < (3 * Me._chunkSize) Then localBytes = 0
            _localFileHash = If(localBytes > 0, SCMClientUtilities.GetFileHash(targetFilePath, localBytes), "")

            Dim result As New InitDownloadResult(WebService.InitDownload(oWebServiceSettings, syncObject.FileID, syncObject.WebSpaceID, localBytes, _localFileHash, oLoginProperties.AdminUsername))


            ' FileHasChanged skips the transfer and reaches the end of the function, so it returns
            ' False without touching the local file.
            If (result.Status <> InitDownloadStatus.FileHasChanged) Then

                filestreamResult = result.FileSize

                Console.WriteLine("Commencing download file with file size: {0}", _downloadBytes.ToString())

                ' A resumed copy is continued after its own bytes; any other is truncated.
                Using downloadFilestream As FileStream = New FileStream(targetFilePath, System.IO.FileMode.OpenOrCreate, FileAccess.ReadWrite)
                    If result.Status = InitDownloadStatus.resumeDownload Then
                        downloadFilestream.Position = localBytes
                        currentDownloadChunkPosition = localBytes
                    Else
                        ' A fresh download truncates whatever the file held and takes its expected
                        ' length from the server's answer rather than from the listing.
                        downloadFilestream.SetLength(0)
                        _downloadBytes = filestreamResult
                        currentDownloadChunkPosition = 0
                        filestreamResult = 0
                    End If
                    Dim fileBytes(Me._chunkSize - 1) As Byte

                    Console.WriteLine("FileBytes = {0}", _downloadBytes)
                    Console.WriteLine("State = " & CInt(result.Status))
                    Console.WriteLine("FileTitle = {0}", syncObject.Title)
                    While (currentDownloadChunkPosition <> _downloadBytes)
                        Try


                            If (fileBytes.Length < _downloadBytes) Then
                                fileBytes = New Byte(Me._chunkSize - 1) {}
                            Else
                                fileBytes = New Byte((_downloadBytes - 1)) {}
                            End If
                            Console.WriteLine("Downloading Chunk Appended Bytes ...")
                            Dim downloadResponse As DownloadChunkResponse
                            ' Up to fileBytes.Length bytes are requested from the current
                            ' position; only as many bytes as the response carries are written.
                            downloadResponse = WebService.DownloadChunk(New DownloadChunkRequest(oWebServiceSettings, result.FilePath, currentDownloadChunkPosition, fileBytes.Length))
                            Dim downloadChunkResult As Byte() = downloadResponse.DownloadChunkResult

                            Console.WriteLine("Downloaded Chunk Appended Bytes={0}", downloadChunkResult.Length.ToString())

                            downloadFilestream.Write(downloadChunkResult, 0, downloadChunkResult.Length)
                            Me.CheckChunkSize()
                            If (fileBytes.Length <> Me._chunkSize) Then
                                fileBytes = New Byte(Me._chunkSize - 1) {}
                            End If
                            Console.WriteLine("next downloaded Bytes = {0}", currentDownloadChunkPosition)
                        Catch ex As Exception
                            retryCount += 1
                            If (retryCount >= Me._maxRetries) Then
                                downloadFilestream.Close()
                                WebService.AbortDownload(oWebServiceSettings, syncObject.FileID, syncObject.WebSpaceID, result.FilePath, (filestreamResult - currentDownloadChunkPosition))
                                Throw New ApplicationException(String.Format("Error occurred during download, too many retries." & vbLf & "{0}", ex.Message))
                            End If

                            ' On a failure the stream goes back to the last good position so the
                            ' same range is requested again; failures count for the whole file,
                            ' and reaching _maxRetries (3 from CommencingDownload) aborts the
                            ' download on the server and throws.
                            downloadFilestream.Position = currentDownloadChunkPosition
                        End Try

                        ' The next request offset is read back from the stream, so it advances by
                        ' exactly the bytes written.
                        currentDownloadChunkPosition = downloadFilestream.Position
                        numberOfChunks += 1

                    End While
                    downloadFilestream.Flush()
                End Using
                Console.WriteLine("State = Download Completed")

                Return True

            End If

        Catch ex As Exception
            ' targetFilePath is still Nothing when GetPathInsideFolder threw, so a name rejected
            ' for leaving the folder deletes nothing.
            If targetFilePath IsNot Nothing AndAlso File.Exists(targetFilePath) Then
                File.Delete(targetFilePath)
            End If

            ' Relies on oDisplayForm being set through InitDownload; if it is Nothing this line
            ' throws out of the handler to CommencingDownload, which returns the message.
            oDisplayForm.WriteMessage("DownloadFile, Error: " + ex.Message)
            Console.WriteLine("DownloadFile, Error: " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Function to commencing downloading files based on webspaces folder structure built at folderinfo.xml
    '''webspaces as root webspace node below level consists of 1st level of child node i.e. 
    '''firstchildnode - id &amp; name attributes
    '''level index increases each time there are more child nodes. each all child nodes- id &amp; name attributes
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CommencingDownload() As String
        Dim bHasNewWebsapce As Boolean = True
        ' The cache lives under the common application data folder, in a subfolder named by the
        ' product name up to its first capital V, trimmed; the first RetrieveWebSpaces overload
        ' writes to the same path.
        Dim strPathToSaveTo = String.Format("{0}\folderInfo.xml", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\MELRILIX\" + Trim(Split(My.Application.Info.ProductName, "V")(0)))
        Dim strWebspaceName As String
        Dim strWebspaceId As String
        Dim strFolderPath As String
        Dim strFolderId As String
        Dim strFilePath As String = ""
        Try
            If Not Directory.Exists(_sDestinationPath) Then
                Return "False"
            Else
                'Retrieve the folder structure under all webspaces
                If Me.awebSpaces Is Nothing OrElse Me.awebSpaces.Count > 0 Then
                    ' Tries the refresh up to three times, 3 seconds apart; a third failure ends
                    ' the download with an error. It runs when no listing is loaded yet, or to
                    ' refresh a loaded one.
                    Dim nTries As Integer = 0
                    While bHasNewWebsapce
                        If RetrieveWebSpaces() Then
                            bHasNewWebsapce = False
                        Else
                            nTries += 1
                            If nTries = 3 Then Throw New Exception("Web space listing could not be retrieved")
                            Thread.Sleep(3000)
                        End If
                    End While
                End If
            End If

            'Then proceed for downloading of documents according the above structured folders/sub-folders/files
            If Not File.Exists(strPathToSaveTo) Then
                ' Reached when no cache file exists, for instance when the refresh above was
                ' skipped because the listing is loaded but empty; the message is returned to the
                ' caller.
                Throw New Exception("Web space file not exists")
            Else
                Dim xmlFolderInfo As XmlDocument = New XmlDocument()
                ' External resolution is switched off, so the cache is parsed without fetching any
                ' DTD or external entity.
                xmlFolderInfo.XmlResolver = Nothing
                xmlFolderInfo.Load(strPathToSaveTo)

                Dim webspaceFolderNode As XmlNodeList = xmlFolderInfo.SelectNodes("/webspaces/webspace")

                ' Each webspace element's first child is its folders element, which holds every
                ' folder at every depth in one flat list, parents before children, with path names
                ' such as "/A/B".
                For Each Webspace As XmlNode In webspaceFolderNode
                    Dim folderNode As XmlNodeList 'Skipped fetching root node and top folder node, fetches the 1st level of child folder details and its id & name attributes
                    strWebspaceName = Webspace.Attributes.GetNamedItem("name").Value
                    strWebspaceId = Webspace.Attributes.GetNamedItem("id").Value

                    ' An empty return means the directory exists or was created; any other text is
                    ' an error and the whole webspace is skipped.
                    If (CreateWebSpaceFolders(_sDestinationPath, (strWebspaceName)) = "") Then 'ie.Webspace folder exists and proceed to create its child folder
                        folderNode = Webspace.FirstChild.ChildNodes

                        For Each FolderRecords As Object In folderNode
                            strFolderPath = FolderRecords.Attributes.GetNamedItem("name").Value
                            strFolderId = FolderRecords.Attributes.GetNamedItem("id").Value

                            ' Folder names start with a slash, so webspace W and folder /A/B give
                            ' the relative path W/A/B below the destination.
                            If (CreateWebSpaceFolders(_sDestinationPath, (strWebspaceName & strFolderPath)) = "") Then 'ie.Folder exists and proceed to create its child folder
                                Dim webspaceFiles As ArrayList = New ArrayList()
                                Dim oWebspaceFilesClass As WebspaceFilesClass
                                ' A failed listing returns Nothing, and the Count below then
                                ' throws, ending the whole walk with that error message.
                                webspaceFiles = GetObjectWebspaceFileArray(strWebspaceId, strFolderId)

                                If webspaceFiles.Count > 0 Then

                                    Dim fileIndex As Integer = 0
                                    Dim bProceedWithDownload = True
                                    For Each oWebspaceFilesClass In webspaceFiles
                                        Console.WriteLine("WebSpace: " & strWebspaceName & ", FolderPath: " & strFolderPath & ", Filename: " & oWebspaceFilesClass.FILETITLE & "." & oWebspaceFilesClass.FILELABEL)
                                        Me.oDisplayForm.WriteMessage("Processing..., WebSpace: " & strWebspaceName & ", FolderPath: " & strFolderPath & ", Filename: " & oWebspaceFilesClass.FILETITLE & "." & oWebspaceFilesClass.FILELABEL + vbNewLine)
                                        strFilePath = _sDestinationPath + "/" + (strWebspaceName + strFolderPath) + "/" & oWebspaceFilesClass.FILETITLE & "." & oWebspaceFilesClass.FILELABEL

                                        ' A file already present at the target path is skipped
                                        ' outright rather than resumed; the flag is reset after
                                        ' each file.
                                        If File.Exists(strFilePath) Then
                                            bProceedWithDownload = False

                                        End If

                                        If (oSyncDownloadObject Is Nothing) Then
                                            oSyncDownloadObject = New SyncObject(SyncObject.SyncObjectType.Download)
                                        End If

                                        oSyncDownloadObject.FileID = oWebspaceFilesClass.FILEID
                                        oSyncDownloadObject.Title = oWebspaceFilesClass.FILETITLE
                                        oSyncDownloadObject.Description = oWebspaceFilesClass.FILEDESCRIPTIONS
                                        oSyncDownloadObject.CategoryID = oWebspaceFilesClass.FOLDERID
                                        ' The listing's location is the folder's path on the site ("/A/B"),
                                        ' which is rooted; the copy goes where the check above looks.
                                        oSyncDownloadObject.FilePath = strWebspaceName & strFolderPath
                                        oSyncDownloadObject.MasterFileName = oWebspaceFilesClass.FILETITLE & "." & oWebspaceFilesClass.FILELABEL
                                        oSyncDownloadObject.WebSpaceID = oWebspaceFilesClass.SECUREAREAID

                                        ' Transfer fields for each file: 48 KiB chunks, three
                                        ' failures allowed, and the listing's size as the expected
                                        ' byte count.
                                        Me._autoSetChunkSize = True
                                        Me._chunkSize = (1024 * 48)
                                        Me._includeHashVerification = True
                                        Me._maxRetries = 3
                                        Me._downloadBytes = oWebspaceFilesClass.FILESIZE

                                        If bProceedWithDownload Then
                                            If DownloadFile(oSyncDownloadObject) Then
                                                Console.WriteLine("File " + oSyncDownloadObject.MasterFileName + " Downloaded")
                                            End If
                                        End If

                                        ' Clearing the object and _chunkSize after each file means
                                        ' the next iteration builds and sizes everything afresh.
                                        oSyncDownloadObject = Nothing
                                        strFilePath = String.Empty
                                        bProceedWithDownload = True

                                        Me._chunkSize = 0
                                        Me._includeHashVerification = True


                                    Next
                                End If


                            End If
                        Next
                    End If
                Next

            End If

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return ex.Message
        End Try
        Return False
    End Function

    'webspaces as root webspace node below level consists of 1st level of child node i.e. 
    'firstchildnode - id & name attributes
    'level index increases each time there are more child nodes. each all child nodes- id & name attributes

    Private Function CreateWebSpaceFolders(ByVal inFolderRootPath As String, ByVal inFolderToCreate As String) As String
        Dim theFolderPath As String
        Try
            theFolderPath = GetPathInsideFolder(inFolderRootPath, inFolderToCreate)
            ' if the path exists and directory doesnt exist, create it.
            If Directory.Exists(inFolderRootPath) AndAlso Not Directory.Exists(theFolderPath) Then
                Console.WriteLine(theFolderPath)
                ' CreateDirectory also makes any missing parent directories, so a nested folder is
                ' created even if its parent was not.
                Directory.CreateDirectory(theFolderPath)
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return ex.Message
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Resolves parts below baseFolder and refuses any result outside it. The root is made absolute
    ''' and given a trailing separator so a sibling such as C:\Dest2 does not pass as inside
    ''' C:\Dest. Example: base C:\Dest with parts W and ..\..\x resolves to C:\x, which lacks the
    ''' C:\Dest\ prefix, so UnauthorizedAccessException is thrown. Adding the separator to the
    ''' result lets the root itself pass. An empty base means the current directory, and the prefix
    ''' test ignores case.
    ''' </summary>
    Private Shared Function GetPathInsideFolder(ByVal baseFolder As String, ByVal ParamArray parts() As String) As String
        Dim separator As String = Path.DirectorySeparatorChar.ToString()
        Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
        If Not root.EndsWith(separator) Then
            root &= separator
        End If
        Dim combined As String = Path.GetFullPath(Path.Combine(root, Path.Combine(parts)))
        If Not (combined.TrimEnd(Path.DirectorySeparatorChar) & separator).StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Throw New UnauthorizedAccessException(String.Format("The path ""{0}"" lies outside the destination folder.", combined))
        End If
        Return combined
    End Function

    ''' <summary>
    ''' With verification on, hashes the first _sentBytes bytes of the upload file and compares them
    ''' with the server's hash as exact, case-sensitive text; with verification off it reports a
    ''' match.
    ''' </summary>
    Private Function CheckLocalFileHash(ByVal remoteHash As String) As Boolean
        If Me._includeHashVerification Then
            Me.CheckLocalFileHash()
            Return (Me._localFileHash = remoteHash)
        End If

        Return True
    End Function

    Private Sub CheckLocalFileHash()
        ' Reads oSyncUploadObject's file rather than a parameter, so it serves the upload path
        ' only.
        Me._localFileHash = SCMClientUtilities.GetFileHash(Path.Combine(Me.oSyncUploadObject.FilePath, Me.oSyncUploadObject.MasterFileName), Me._sentBytes)
    End Sub

    Private Sub CheckChunkSize()
        Dim preferredTransferDuration As Integer
        Dim chunkLoopCount As Integer
        Dim chunkLoopCounter As Integer
        Dim chunkStatStart As Date
        If chunkLoopCounter = 1 Then
            chunkStatStart = DateTime.Now
        End If

        If (Me._autoSetChunkSize AndAlso (chunkLoopCounter = (chunkLoopCount + 1))) Then
            Dim durationMilliseconds As Long = CLng(DateTime.Now.Subtract(chunkStatStart).TotalMilliseconds)
            ' The average is floored at 1 ms, so the division below never divides by zero.
            Dim averageDuration As Long = Math.Max(CLng(1), CLng((durationMilliseconds / chunkLoopCount)))
            ' The new chunk size is capped at 4,000,000 bytes.
            Me._chunkSize = CInt(Math.Min(CLng(4000000), CLng(((Me._chunkSize * preferredTransferDuration) / averageDuration))))
        End If
    End Sub

    ''' <summary>
    ''' Get all webspaces data
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetWebSpacesDataSource() As DataSet
        Dim ds As DataSet = Nothing
        Try
            ds = WebService.GetWebSpaces(oWebServiceSettings)
        Catch ex As Exception
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Retrieve folderinfo into match webspaces and its folder structure and put it into folderinto xml file
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RetrieveWebSpaces() As Boolean
        Try
            Dim strPathToSaveTo = String.Format("{0}\folderInfo.xml", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\MELRILIX\" + Trim(Split(My.Application.Info.ProductName, "V")(0)))
            Dim ds = GetWebSpacesDataSource()
            PopulateWebSpaces(ds)

            If Not Directory.Exists(Path.GetDirectoryName(strPathToSaveTo)) Then
                Directory.CreateDirectory(Path.GetDirectoryName(strPathToSaveTo))
            End If

            ' build the folderInfo
            Dim xmlFolderInfo As New XmlDocument
            ' The cache takes the shape webspaces, then webspace (id, name), then folders, then
            ' folder (id, full path name), which CommencingDownload reads back.
            Dim xmlRootElement As XmlNode = xmlFolderInfo.CreateElement("webspaces")
            xmlFolderInfo.AppendChild(xmlRootElement)

            For Each webSpace As Obdeno.SCMClient.Data.entities.WebSpace In awebSpaces
                Dim xmlWebSpace As XmlElement = xmlFolderInfo.CreateElement("webspace")
                xmlWebSpace.SetAttribute("id", webSpace.ID.ToString)
                xmlWebSpace.SetAttribute("name", webSpace.Name)
                xmlRootElement.AppendChild(xmlWebSpace)

                Dim xmlFolderList As XmlElement = xmlFolderInfo.CreateElement("folders")
                xmlWebSpace.AppendChild(xmlFolderList)

                AppendFolderRecurse(xmlFolderInfo, xmlFolderList, webSpace.Folders, String.Empty)
            Next

            ' The lock stops two refreshes on this instance from writing the file at once; it does
            ' not coordinate with other processes.
            SyncLock Me
                ' Retry writing the folderinfo.xml file
                Dim bWroteCache As Boolean = False
                Dim nRetries As Integer = 0
                Dim nMaxRetries As Integer = 10
                ' At most ten attempts: a failure sleeps 3 seconds and tries again, and the tenth
                ' failure rethrows to the outer handler, which returns False.
                While (Not bWroteCache AndAlso nRetries <= nMaxRetries)
                    Try
                        If (File.Exists(strPathToSaveTo)) Then
                            ' Deleting first means a save that keeps failing leaves no cache file,
                            ' which CommencingDownload then reports as missing.
                            File.Delete(strPathToSaveTo)
                        End If
                        xmlFolderInfo.Save(strPathToSaveTo)

                        bWroteCache = True
                    Catch e As Exception
                        ' Eat the exception, sleep, and try again.
                        nRetries = (nRetries + 1)

                        If (nRetries = nMaxRetries) Then
                            Throw
                        Else
                            Thread.Sleep(3000)
                        End If

                    End Try
                End While
            End SyncLock

        Catch ex As Exception
            Console.WriteLine("Error serialising to folderinfo.xml, error: {0}", ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Retrieve folderinfo into match webspaces and its folder structure and put it into folderinto xml file
    ''' </summary>
    ''' <param name="inPathToSaveTo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RetrieveWebSpaces(ByVal inPathToSaveTo As String) As Boolean
        Try
            Dim strPathToSaveTo As String
            If inPathToSaveTo = "" Then
                strPathToSaveTo = String.Format("{0}\folderInfo.xml", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\MELRILIX\" + Trim(Split(My.Application.Info.ProductName, "V")(0)))

            Else
                strPathToSaveTo = String.Format("{0}\folderInfo.xml", inPathToSaveTo)
            End If

            Dim ds = GetWebSpacesDataSource()
            PopulateWebSpaces(ds) 'call it here only to cross check folder and subfolder path is properly getting updated

            ' build the folderInfo
            Dim xmlFolderInfo As New XmlDocument
            Dim xmlRootElement As XmlNode = xmlFolderInfo.CreateElement("webspaces")
            xmlFolderInfo.AppendChild(xmlRootElement)

            For Each webSpace As Obdeno.SCMClient.Data.entities.WebSpace In awebSpaces
                Dim xmlWebSpace As XmlElement = xmlFolderInfo.CreateElement("webspace")
                xmlWebSpace.SetAttribute("id", webSpace.ID.ToString)
                xmlWebSpace.SetAttribute("name", webSpace.Name)
                xmlRootElement.AppendChild(xmlWebSpace)

                Dim xmlFolderList As XmlElement = xmlFolderInfo.CreateElement("folders")
                xmlWebSpace.AppendChild(xmlFolderList)

                AppendFolderRecurse(xmlFolderInfo, xmlFolderList, webSpace.Folders, String.Empty)

            Next

            SyncLock Me
                ' Retry writing the folderinfo.xml file
                Dim bWroteCache As Boolean = False
                Dim nRetries As Integer = 0
                Dim nMaxRetries As Integer = 10
                While (Not bWroteCache AndAlso nRetries <= nMaxRetries)
                    Try
                        If (File.Exists(strPathToSaveTo)) Then
                            File.Delete(strPathToSaveTo)
                        End If
                        xmlFolderInfo.Save(strPathToSaveTo)

                        bWroteCache = True
                    Catch e As Exception
                        ' Eat the exception, sleep, and try again.
                        nRetries = (nRetries + 1)

                        If (nRetries = nMaxRetries) Then
                            Throw
                        Else
                            Thread.Sleep(3000)
                        End If

                    End Try
                End While
            End SyncLock
            Return True

        Catch ex As Exception
            Console.WriteLine("Error serialising to folderinfo.xml, error: {0}", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes each folder of a level and, right after it, its whole subtree into the same flat
    ''' list, so the order is depth first with parents first. Names build up the path: folder A with
    ''' child B gives "/A" and "/A/B".
    ''' </summary>
    Private Sub AppendFolderRecurse(ByVal cacheInfo As XmlDocument, ByVal cacheFolderList As XmlElement, ByVal folders As IList(Of Obdeno.SCMClient.Data.entities.WebSpaceFolder), ByVal parentFolderName As String)
        For Each webSpaceFolder As Obdeno.SCMClient.Data.entities.WebSpaceFolder In folders
            Dim folderName As String = String.Format("{0}/{1}", parentFolderName, webSpaceFolder.Name)
            Dim cacheFolder As XmlElement = cacheInfo.CreateElement("folder")
            cacheFolder.SetAttribute("id", webSpaceFolder.ID.ToString)
            cacheFolder.SetAttribute("name", folderName)
            cacheFolderList.AppendChild(cacheFolder)
            AppendFolderRecurse(cacheInfo, cacheFolderList, webSpaceFolder.Folders, folderName)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds awebSpaces and awebSpaceFolders from the service dataset: webspace rows become
    ''' entities whose folder trees are filled from the category table, and the sitedata row gives
    ''' the disk-space figures. A Nothing dataset throws; missing webspace or category tables leave
    ''' both lists empty.
    ''' </summary>
    Private Sub PopulateWebSpaces(ByVal webSpaceData As DataSet)
        awebSpaces = New ArrayList
        awebSpaceFolders = New ArrayList
        Dim webspaceDataTable As DataTable = webSpaceData.Tables("webspace")
        Dim categoryDataTable As DataTable = webSpaceData.Tables("category")
        Dim dtDiskSpace As DataTable = webSpaceData.Tables("sitedata")
        If (webspaceDataTable IsNot Nothing) AndAlso (categoryDataTable IsNot Nothing) Then
            ' Setting the primary key enforces unique ids, so a listing with a repeated webspace
            ' or category id throws here.
            webspaceDataTable.PrimaryKey = New DataColumn() {webspaceDataTable.Columns("id")}
            webspaceDataTable.Columns("id").Unique = True
            categoryDataTable.PrimaryKey = New DataColumn() {categoryDataTable.Columns("id")}
            categoryDataTable.Columns("id").Unique = True
            For Each webSpaceRow As DataRow In webspaceDataTable.Rows
                Dim webSpace As Obdeno.SCMClient.Data.entities.WebSpace = GetWebSpaceFromDataRow(webSpaceRow)
                PopulateFolders(webSpace.Folders, categoryDataTable, webSpace.ID, 0)

                awebSpaces.Add(webSpace)
            Next
        End If
        If (dtDiskSpace IsNot Nothing) AndAlso (dtDiskSpace.Rows.Count > 0) Then
            _diskSpacePlanned = dtDiskSpace.Rows(0)("DiskSpace")
            ' Bytes are turned into megabytes and rounded into the Long field, e.g. 1572864 bytes
            ' is 1.5 MB, stored as 2.
            _totalDiskSpaceUsed = Convert.ToDouble(CLng(dtDiskSpace.Rows(0)("sitefilessize"))) / (1024 * 1024)
        End If
    End Sub

    ''' <summary>
    ''' Fills folderList with the folders of this webspace whose parent is parentFolderId, sorted by
    ''' name ascending, each with its own subfolders filled first; top-level folders have parent 0.
    ''' Parent ids that loop back on themselves would recurse without end.
    ''' </summary>
    Private Sub PopulateFolders(ByVal folderList As IList(Of Obdeno.SCMClient.Data.entities.WebSpaceFolder), ByVal foldersDataTable As DataTable, ByVal secureAreaId As Integer, ByVal parentFolderId As Integer)
        Dim foldersResult() As DataRow = foldersDataTable.Select(String.Format("SecureAreaID = {0} and ParentCategoryID = {1}", secureAreaId.ToString(), parentFolderId.ToString()), "catname ASC")

        For i As Integer = 0 To (foldersResult.Length - 1)
            Dim webSpaceFolder As Obdeno.SCMClient.Data.entities.WebSpaceFolder = GetFolderFromDataRow(foldersResult(i))
            PopulateFolders(webSpaceFolder.Folders, foldersDataTable, secureAreaId, webSpaceFolder.ID)

            'Get all folders
            folderList.Add(webSpaceFolder)

            ' Subfolders are added to awebSpaceFolders before their parent, so that list is in
            ' depth-first post-order.
            awebSpaceFolders.Add(webSpaceFolder)
        Next
    End Sub

    ''' <summary>
    ''' Column values go in by implicit conversion, so a null or non-numeric id or logins value
    ''' throws and ends the listing.
    ''' </summary>
    Private Function GetWebSpaceFromDataRow(ByVal webspaceRow As DataRow) As Obdeno.SCMClient.Data.entities.WebSpace
        Dim webSpace As New Obdeno.SCMClient.Data.entities.WebSpace

        webSpace.ID = webspaceRow("id")
        webSpace.Name = webspaceRow("web_space_name").ToString
        webSpace.Files = Convert.ToInt64(webspaceRow("fileCount"))
        webSpace.Size = Convert.ToDouble(webspaceRow("fileSize"))
        webSpace.Logins = webspaceRow("logins")

        Return webSpace

    End Function

    ''' <summary>
    ''' The folder's subfolders are left empty here; PopulateFolders fills them.
    ''' </summary>
    Private Function GetFolderFromDataRow(ByVal categoryRow As DataRow) As Obdeno.SCMClient.Data.entities.WebSpaceFolder
        Dim webSpaceFolder As New Obdeno.SCMClient.Data.entities.WebSpaceFolder

        webSpaceFolder.ID = categoryRow("id")
        webSpaceFolder.Name = categoryRow("catname").ToString
        webSpaceFolder.SecureAreaID = categoryRow("SecureAreaId")

        Return webSpaceFolder

    End Function

    ''' <summary>
    ''' Search for a particular folder, under webspace and categoryid
    ''' </summary>
    ''' <param name="inWebspaceId"></param>
    ''' <param name="inFolderName"></param>
    ''' <param name="inParentCategoryId"></param>
    ''' <returns>return folderid as string. empty string if not found</returns>
    ''' <remarks></remarks>
    Public Function GetFolderIdFromName(ByVal inWebspaceId As String, ByVal inFolderName As String, Optional ByVal inParentCategoryId As String = "0") As String
        ' Returns the folder id, or an empty string when nothing matches or on failure. Names
        ' compare case-sensitively, and the first match in folder order wins.
        Try
            ' An empty listing is refreshed first; if awebSpaces was never filled, this Count
            ' throws and the method returns an empty string.
            If Me.awebSpaces.Count <= 0 Then
                RetrieveWebSpaces()
            End If
            For nwebspace = 0 To Me.awebSpaces.Count - 1
                Dim oWebspace As Obdeno.SCMClient.Data.entities.WebSpace = TryCast(Me.awebSpaces(nwebspace), Obdeno.SCMClient.Data.entities.WebSpace)

                If oWebspace.ID = inWebspaceId Then
                    If oWebspace.Folders.Count > 0 Then
                        ' Only the webspace's top-level folders are walked here; deeper levels are
                        ' reached through SearchWebspaceSubFolderByName.
                        For Each oObject As entities.WebSpaceFolder In oWebspace.Folders
                            Dim oSubObject As entities.WebSpaceFolder
                            ' With a parent id, the top folder carrying that id has its subtree
                            ' searched by name, while other top folders are searched for the
                            ' parent id further down.
                            If inParentCategoryId <> "0" Then
                                If oObject.ID = inParentCategoryId Then
                                    oSubObject = SearchWebspaceSubFolderByName(oObject, inFolderName)
                                    If Not oSubObject Is Nothing Then
                                        If oSubObject.Name = inFolderName Then
                                            Return oSubObject.ID
                                        End If
                                    ElseIf oObject.Name = inFolderName Then
                                        Return oObject.ID
                                    End If
                                Else
                                    oSubObject = SearchWebspaceSubFolderByName(oObject, inFolderName, inParentCategoryId)
                                    If Not oSubObject Is Nothing Then
                                        If oSubObject.Name = inFolderName Then
                                            Return oSubObject.ID
                                        End If
                                    ElseIf oObject.Name = inFolderName Then
                                        Return oObject.ID
                                    End If
                                End If
                            Else
                                oSubObject = SearchWebspaceSubFolderByName(oObject, inFolderName)
                                If Not oSubObject Is Nothing Then
                                    If oSubObject.Name = inFolderName Then
                                        Return oSubObject.ID
                                    End If
                                ElseIf oObject.Name = inFolderName Then
                                    Return oObject.ID
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            Console.WriteLine("GetFolderIdFromName: " & ex.Message)
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' Searches below inFolder. Without a parent id it descends depth first and matches by name
    ''' only at folders that have no subfolders; with a parent id it looks for the folder with that
    ''' id and then for the name below it. Returns Nothing when nothing matches or when any
    ''' exception occurs.
    ''' </summary>
    Private Function SearchWebspaceSubFolderByName(ByVal inFolder As entities.WebSpaceFolder, ByVal inSeachFolder As String, Optional ByVal inParentCategoryId As String = "") As entities.WebSpaceFolder
        Dim oResultFolder As entities.WebSpaceFolder = Nothing
        Try
            If inFolder.Folders.Count > 0 Then
                For Each oObject As entities.WebSpaceFolder In inFolder.Folders

                    If inParentCategoryId = "" Then
                        oObject = SearchWebspaceSubFolderByName(oObject, inSeachFolder)
                        If Not oObject Is Nothing Then
                            If oObject.Name = inSeachFolder Then
                                Return oObject
                            End If
                        End If
                    Else
                        If oObject.ID <> inParentCategoryId Then
                            oResultFolder = SearchWebspaceSubFolderByName(oObject, inSeachFolder, inParentCategoryId)
                        ElseIf oObject.ID = inParentCategoryId Then
                            oResultFolder = SearchWebspaceSubFolderByName(oObject, inSeachFolder, inParentCategoryId)
                            If Not oResultFolder Is Nothing Then
                                oObject = SearchWebspaceSubFolderByName(oResultFolder, inSeachFolder)
                                If Not oObject Is Nothing Then
                                    If oObject.Name <> oResultFolder.Name Then
                                        Return oObject
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Else
                If inParentCategoryId <> "" Then
                    If inFolder.ID = inParentCategoryId Then
                        Return inFolder
                    End If
                Else
                    If inFolder.Name = inSeachFolder Then
                        Return inFolder
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the service's answer, or 0 after a message box when the call throws.
    ''' </summary>
    Public Function CreateNewWebSpace(ByVal inNewWebSpaceName As String) As Integer
        Dim returnValue As Integer = 0
        Try
            returnValue = WebService.CreateWebSpace(oWebServiceSettings, inNewWebSpaceName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Creates a folder under ParentId; like CreateNewWebSpace it returns 0 after a message box
    ''' when the call throws.
    ''' </summary>
    Public Function CreateNewFolder(ByVal inWebSpaceId As Integer, ByVal FolderName As String, ByVal Descr As String, ByVal ParentId As Integer) As Integer
        Dim returnValue As Integer = 0
        Try
            'webspaceID name categoryID newParentCategory
            returnValue = WebService.CreateCategory(oWebServiceSettings, inWebSpaceId, FolderName, Descr, ParentId)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns the service's text on success and the exception's message on failure, so the caller
    ''' gets a string either way.
    ''' </summary>
    Public Function CreateNewUser(ByVal inWebspaceId As String, ByVal inUserEmail As String, ByVal inUserFirstName As String, ByVal inUserLastName As String, ByVal inUsername As String, ByVal inUserPassword As String) As String
        Dim returnValue As Integer = 0
        Try
            'CreateUser(webspaceID email firstname lastname username password)

            Return WebService.CreateUser(oWebServiceSettings, inWebspaceId, inUserEmail, inUserFirstName, inUserLastName, inUsername, inUserPassword)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' create new webspace categories to under any of existing category
    ''' </summary>
    ''' <param name="inWebspaceId"></param>
    ''' <param name="inCatName"></param>
    ''' <param name="inDescription"></param>
    ''' <param name="inParentId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateNewCategory(ByVal inWebspaceId As String, ByVal inCatName As String, ByVal inDescription As String, ByVal inParentId As String) As String
        Dim returnValue As Integer = 0
        Try
            'webspaceID name categoryID newParentCategory

            returnValue = WebService.CreateCategory(oWebServiceSettings, inWebspaceId, inCatName, inDescription, inParentId)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns the whole files dataset and, as a side effect, adds each matching file's name with
    ''' its lower-cased label, e.g. "Report" and "PDF" give "Report.pdf", to aWebspaceFiles. Rows
    ''' are filtered to the given webspace and category and ordered by description, descending. On
    ''' failure a message box appears and whatever dataset was fetched, possibly Nothing, is still
    ''' returned.
    ''' </summary>
    Public Function GetWebSpaceFiles(ByVal inWebSpaceId As Integer, ByVal inCategoryId As Integer) As DataSet
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim rows As DataRow() = Nothing
        Try
            If aWebspaceFiles Is Nothing Then
                aWebspaceFiles = New ArrayList
            End If
            ds = WebService.GetWebSpaceFiles(oWebServiceSettings, inWebSpaceId, inCategoryId)
            If Not ds Is Nothing Then
                dt = ds.Tables("file")
                ' A dataset without a "file" table leaves dt as Nothing, and this line throws into
                ' the message-box handler.
                rows = dt.Select(String.Format("SecureAreaID = {0} and CategoryID = {1}", inWebSpaceId.ToString(), inCategoryId.ToString()), "FileDescription DESC")

                For Each row As DataRow In rows
                    aWebspaceFiles.Add(row("obName") & "." & LCase(row("FileLabel")))
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Turns the files of one folder into WebspaceFilesClass records for CommencingDownload.
    ''' Returns an empty list when the service gives no dataset, and Nothing after a message box
    ''' when anything throws, for example a null column value or a FileSize above Int32.MaxValue in
    ''' the CInt conversion.
    ''' </summary>
    Friend Function GetObjectWebspaceFileArray(ByVal inWebspaceId As Integer, ByVal inCategoryId As Integer) As ArrayList
        Dim oResult As ArrayList = Nothing
        Dim ds As DataSet = Nothing
        Try
            oResult = New ArrayList
            ds = WebService.GetWebSpaceFiles(oWebServiceSettings, inWebspaceId, inCategoryId)
            If Not ds Is Nothing Then
                Dim dt As DataTable = ds.Tables("file")
                Dim rows As DataRow() = dt.Select(String.Format("SecureAreaID = {0} and CategoryID = {1}", inWebspaceId.ToString(), inCategoryId.ToString()), "FileDescription DESC")

                For Each row As DataRow In rows
                    Dim oFile As New WebspaceFilesClass
                    With oFile
                        .FILEDATECREATED = CDate(row("DateCreated"))
                        .FILEDESCRIPTIONS = CStr(row("FileDescription"))
                        .ENABLEFROM = CDate(row("EnableFrom"))
                        .ENABLETO = CDate(row("EnableTo"))
                        .FOLDERID = CInt(row("CategoryID"))
                        .FOLDERPATH = CStr(row("location"))
                        .FILEID = CInt(row("ID"))
                        .FILELABEL = CStr(row("FileLabel"))
                        .SECUREAREAID = CInt(row("SecureAreaID"))
                        .FILESIZE = CInt(row("FileSize"))
                        .FILETITLE = CStr(row("obName"))

                    End With
                    oResult.Add(oFile)
                Next
            End If

            Return oResult
        Catch ex As Exception
            MsgBox(ex.Message)
            oResult = Nothing
        End Try
        Return oResult
    End Function

    ''' <summary>
    ''' Same filter and order as GetObjectWebspaceFileArray, but returns only names with lower-cased
    ''' labels, in a new list on each call.
    ''' </summary>
    Friend Function GetWebspaceFilesArray(ByVal inWebspaceId As Integer, ByVal inCategoryId As Integer) As ArrayList
        Dim oResult As ArrayList = Nothing
        Dim ds As DataSet = Nothing
        Try
            oResult = New ArrayList
            ds = WebService.GetWebSpaceFiles(oWebServiceSettings, inWebspaceId, inCategoryId)
            If Not ds Is Nothing Then
                Dim dt As DataTable = ds.Tables("file")
                Dim rows As DataRow() = dt.Select(String.Format("SecureAreaID = {0} and CategoryID = {1}", inWebspaceId.ToString(), inCategoryId.ToString()), "FileDescription DESC")

                For Each row As DataRow In rows
                    oResult.Add(row("obName") & "." & LCase(row("FileLabel")))
                Next
            End If

            Return oResult
        Catch ex As Exception
            MsgBox(ex.Message)
            oResult = Nothing
        End Try
        Return oResult
    End Function

    ''' <summary>
    ''' Fetches the permission tables for the webspace and category and writes every cell to the
    ''' console. It returns True even when the fetch failed, because GetFolderPermission handles its
    ''' own errors and returns Nothing.
    ''' </summary>
    Public Function AssignPermission(ByVal inUserEmail As String, ByVal inWebSpaceId As Integer, Optional ByVal inUserFirstname As String = "", Optional ByVal inUserLastName As String = "", Optional ByVal inUserUsername As String = "", Optional ByVal inUserPassword As String = "", Optional ByVal inCategoryId As Integer = 0) As Boolean
        Dim ds As DataSet = Nothing
        Try
            ds = GetFolderPermission(inWebSpaceId, inCategoryId)
            If Not ds Is Nothing Then
                For Each dt As DataTable In ds.Tables
                    For Each row As DataRow In dt.Rows
                        For Each field As DataColumn In dt.Columns
                            Console.WriteLine(row(field))
                        Next
                    Next
                Next
            End If
            Return True
        Catch ex As Exception
            Console.WriteLine("AssignPermission: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the service's permissions dataset for the webspace and category, or Nothing after a
    ''' message box when the call fails.
    ''' </summary>
    Public Function GetFolderPermission(ByVal inWebSpaceId As Integer, Optional ByVal inCategoryId As Integer = 0) As DataSet
        Dim ds As DataSet = Nothing
        Try
            ds = WebService.GetFolderPermissions(oWebServiceSettings, inWebSpaceId, inCategoryId)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return ds
    End Function


End Class
