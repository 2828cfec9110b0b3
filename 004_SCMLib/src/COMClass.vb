''' <summary>
''' Exposes a COM-callable front over SCMCCHClass. Initialised stores the site address and
''' credentials and builds a client, and every other operation forwards to that client. Each
''' forwarding method first rebuilds the client from the stored values if the reference is Nothing,
''' which happens after a 417 response during Initialised or after Dispose, so Initialised must run
''' first to supply those values. Failures reach COM callers as return values rather than
''' exceptions: most methods return the exception message, AssignFolderPermission returns False and
''' InitDownload returns nothing.
''' </summary>
<ComClass(COMClass.ClassId, COMClass.InterfaceId, COMClass.EventsId)> _
Public Class COMClass
    Implements InterfaceClass

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "1B91E4B2-D6A4-4329-9420-A4E844334A2D"
    Public Const InterfaceId As String = "AA1FBEE7-7EF6-4DB3-9AF9-6F0107D6FF25"
    Public Const EventsId As String = "E7B5E689-22A3-4B4C-9FF5-3509DFABBB0D"
#End Region

    ''' <summary>
    ''' Client shared by every operation; Nothing until Initialised succeeds, and set back to
    ''' Nothing by the 417 path and by Dispose.
    ''' </summary>
    Private oSCMCCH As SCMCCHClass
    ''' <summary>
    ''' Inputs kept so the client can be rebuilt on demand; they keep their previous values when
    ''' Initialised fails with anything other than a 417.
    ''' </summary>
    Friend _sSiteURI As String
    Friend _sSiteUsername As String
    Friend _sSitePassword As String

    ''' <summary>
    ''' Declared without an As clause, so these properties are typed Object; they hand the stored
    ''' strings back into the SCMCCHClass constructor on each rebuild.
    ''' </summary>
    Friend ReadOnly Property SITEURI()
        Get
            Return _sSiteURI
        End Get
    End Property

    Friend ReadOnly Property SITEUSERNAME()
        Get
            Return _sSiteUsername
        End Get
    End Property

    Friend ReadOnly Property SITEPASSWORD()
        Get
            Return _sSitePassword
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string on success and the exception message otherwise, so COM callers test
    ''' for an empty result instead of catching errors. The client gets the address after
    ''' GetWebSiteUrl, but the raw input is what is stored, and it is normalised again on every
    ''' rebuild.
    ''' </summary>
    Public Function Initialised(ByVal inSiteURL As String, ByVal inSiteUsername As String, ByVal inSitePassword As String) As String Implements InterfaceClass.Initialised
        Try
            oSCMCCH = New SCMCCHClass(GetWebSiteUrl(inSiteURL), inSiteUsername, inSitePassword)
            ' Stored only after the constructor returns, so a failed connection leaves the earlier
            ' site and credentials in place.
            _sSiteURI = inSiteURL
            _sSiteUsername = inSiteUsername
            _sSitePassword = inSitePassword

            Return String.Empty
        Catch ex As Exception
            ' A 417 response while connecting still counts as success. The credentials are stored
            ' and an empty string is returned, but oSCMCCH is cleared, so the next call builds
            ' the client from the stored values.
            If ex.Message.Contains("(417) Expectation failed.") Then
                oSCMCCH = Nothing
                _sSiteURI = inSiteURL
                _sSiteUsername = inSiteUsername
                _sSitePassword = inSitePassword
                Return String.Empty
            Else
                ' The client reference is untouched here, so a client from an earlier successful
                ' call stays in use.
                Return ex.Message
            End If
        End Try

    End Function

    Public Function GetWebspacesList(ByVal inPathToSave As String) As String Implements InterfaceClass.GetWebspacesList

        Try
            ' Rebuilds the client after a 417 in Initialised or after Dispose; if Initialised
            ' never ran, the stored address is Nothing and GetWebSiteUrl yields an empty string.
            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If
            Return oSCMCCH.RetrieveWebSpaces(inPathToSave)
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ' METHOD: UploadFile
    Public Function UploadFile(ByVal inPath As String, ByVal inFileCategory As String, ByVal inWebSpace As String, ByVal inFilename As String, Optional ByVal inFileDecriptions As String = "", Optional ByVal inValidStartDate As Date = Nothing, Optional ByVal inValidEndDate As Date = Nothing, Optional ByVal inNotifyiUpload As Boolean = False, Optional ByVal inSCMDocumentUploadPath As String = "") As String Implements InterfaceClass.UploadFile
        Try
            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If
            ' Optional dates left out arrive as Nothing, which for Date is Date.MinValue, and are
            ' passed on unchanged.
            Return oSCMCCH.UploadFile(inPath, inFileCategory, inWebSpace, inFilename, inFileDecriptions, inValidStartDate, inValidEndDate, inNotifyiUpload, inSCMDocumentUploadPath)

        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Shows the download form modally and blocks until it closes; every error, including a failed
    ''' client rebuild, is swallowed, so the caller gets no signal.
    ''' </summary>
    Public Sub InitDownload() Implements InterfaceClass.InitDownload
        Try
            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If

            Dim downForm As New DownloadForm

            ' The form gets the client before ShowDialog blocks, as SCMCCHClass.InitDownload does.
            oSCMCCH.SetDisplayForm(downForm)
            downForm.SetSCMObject(oSCMCCH)
            downForm.ShowDialog()


        Catch ex As Exception
        End Try

        Return
    End Sub

    Public Function CommencingDownload(ByVal inDestinationRootPath As String, ByVal inFileCategory As String, ByVal inWebSpace As String, ByVal inFilename As String) As String Implements InterfaceClass.CommencingDownload
        Try
            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If

            ' A blank argument keeps the destination root set by an earlier call instead of
            ' clearing it.
            If inDestinationRootPath <> "" Then _sDestinationPath = inDestinationRootPath
            Return oSCMCCH.CommencingDownload()


        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    Public Function CreateNewFolder(ByVal inWebSpaceId As Integer, ByVal FolderName As String, ByVal Descr As String, ByVal ParentId As Integer) As String Implements InterfaceClass.CreateNewFolder

        Try
            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If

            Return oSCMCCH.CreateNewFolder(inWebSpaceId, FolderName, Descr, ParentId)


        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    Public Function CreateUser(ByVal inWebspaceId As String, ByVal inUserEmail As String, ByVal inUserFirstName As String, ByVal inUserLastName As String, ByVal inUsername As String, ByVal inUserPassword As String) As String Implements InterfaceClass.CreateUser
        Try
            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If

            Return oSCMCCH.CreateNewUser(inWebspaceId, inUserEmail, inUserFirstName, inUserLastName, inUsername, inUserPassword)


        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    Public Function CreateCategory(ByVal inWebspaceId As String, ByVal inCatName As String, ByVal inDescription As String, ByVal inParentId As String) As String Implements InterfaceClass.CreateCategory
        Try
            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If

            Return oSCMCCH.CreateNewCategory(inWebspaceId, inCatName, inDescription, inParentId)


        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    Public Function CreateNewWebspace(ByVal inWebspaceName As String, ByVal inUserEmail As String, ByVal inUserFirstname As String, ByVal inUserLastName As String, ByVal inUserUsername As String, ByVal inUserPassword As String) As String Implements InterfaceClass.CreateNewWebspace
        ' "0" is the failure marker from CreateNewWebSpace; when it comes back, no user is created
        ' and the method falls through to return an empty string.
        Dim sWebspaceId As String = "0"
        Try

            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If
            sWebspaceId = oSCMCCH.CreateNewWebSpace(inWebspaceName)

            If sWebspaceId <> "0" Then
                Return oSCMCCH.CreateNewUser(sWebspaceId, inUserEmail, inUserFirstname, inUserLastName, inUserUsername, inUserPassword)
            End If

        Catch ex As Exception
            Return ex.Message
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Only drops the client reference; the stored site and credentials remain, so a later call on
    ''' this object reconnects without another Initialised.
    ''' </summary>
    Public Sub Dispose() Implements InterfaceClass.Dispose
        oSCMCCH = Nothing
    End Sub

#Region "Private"
    Private Function GetWebSiteUrl(ByVal siteUrl As String) As String
        Dim _siteUrl As String = String.Empty
        If String.IsNullOrEmpty(siteUrl) Then Return _siteUrl

        If siteUrl.Substring(0, 4).ToLower <> "http" Then
            Return "http://" & siteUrl
        Else
            Return siteUrl
        End If

    End Function
#End Region

    Public Function GetVersion() As String Implements InterfaceClass.GetVersion
        Return String.Format("{0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
    End Function


    ''' <summary>
    ''' Any exception, including a failed client rebuild, leaves bReturn at False, so False covers
    ''' both a refused assignment and an error. The optional user fields default to empty strings
    ''' and the category to 0 before being forwarded.
    ''' </summary>
    Public Function AssignFolderPermission(ByVal inUserEmail As String, ByVal inWebSpaceId As Integer, Optional ByVal inUserFirstname As String = "", Optional ByVal inUserLastName As String = "", Optional ByVal inUserUsername As String = "", Optional ByVal inUserPassword As String = "", Optional ByVal inCategoryId As Integer = 0) As Boolean Implements InterfaceClass.AssignFolderPermission
        Dim bReturn As Boolean
        bReturn = False

        Try
            If oSCMCCH Is Nothing Then
                oSCMCCH = New SCMCCHClass(GetWebSiteUrl(SITEURI), SITEUSERNAME, SITEPASSWORD)
            End If
            bReturn = oSCMCCH.AssignPermission(inUserEmail, inWebSpaceId, inUserFirstname, inUserLastName, inUserUsername, inUserPassword, inCategoryId)
        Catch ex As Exception

        End Try
        Return bReturn
    End Function


End Class
