' Declares the COM dispatch interface through which outside clients drive the library. Its members
' open a session with a site URL and credentials, list webspaces, upload files, and create
' folders, users, categories and webspaces. Others assign folder permissions, read the version and
' start downloads. InterfaceIsIDispatch exposes it only through IDispatch, so late-bound callers
' such as scripts reach members by name or DispId number. Clients bind to the fixed Guid and the
' DispIds, so changing either breaks clients built against them.
Imports System.ServiceModel
Imports System.IO

<System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)>
<System.Runtime.InteropServices.Guid("0384C6B7-2037-4D96-84D2-3CD6D15449DA")>
Public Interface InterfaceClass
    ''' <summary>
    ''' DispIds run from 1 to 12 in declaration order. A new member needs an unused number rather
    ''' than a renumbering of existing ones.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> _
    Function Initialised(ByVal inSiteURL As String, ByVal inSiteUsername As String, ByVal inSitePassword As String) As String


    <System.Runtime.InteropServices.DispId(2)> _
    Sub Dispose()


    <System.Runtime.InteropServices.DispId(3)> _
    Function GetWebspacesList(ByVal inPathToSave As String) As String


#Region "file Upload"
    ''' <summary>
    ''' A VB Optional DateTime default of Nothing becomes DateTime.MinValue, so an omitted validity
    ''' date arrives as that value rather than as a missing one.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(4)> _
    Function UploadFile(ByVal inPath As String, ByVal inFileCategory As String, ByVal inWebSpace As String, ByVal inFilename As String, Optional ByVal inFileDecriptions As String = "", Optional ByVal inValidStartDate As DateTime = Nothing, Optional ByVal inValidEndDate As DateTime = Nothing, Optional ByVal inNotifyiUpload As Boolean = False, Optional inSCMDocumentUploadPath As String = "") As String
#End Region


    ''' <summary>
    ''' Webspace and parent ids are Integer here, whereas CreateUser and CreateCategory take their
    ''' ids as String.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5)> _
    Function CreateNewFolder(ByVal inWebSpaceId As Integer, ByVal FolderName As String, ByVal Descr As String, ByVal ParentId As Integer) As String

    <System.Runtime.InteropServices.DispId(6)> _
    Function CreateUser(ByVal inWebspaceId As String, ByVal inUserEmail As String, ByVal inUserFirstName As String, ByVal inUserLastName As String, ByVal inUsername As String, ByVal inUserPassword As String) As String

    <System.Runtime.InteropServices.DispId(7)> _
    Function CreateCategory(ByVal inWebspaceId As String, ByVal inCatName As String, ByVal inDescription As String, ByVal inParentId As String) As String


    <System.Runtime.InteropServices.DispId(8)> _
    Function CreateNewWebspace(ByVal inWebspaceName As String, ByVal inUserEmail As String, ByVal inUserFirstname As String, ByVal inUserLastName As String, ByVal inUserUsername As String, ByVal inUserPassword As String) As String

    <System.Runtime.InteropServices.DispId(9)> _
    Function GetVersion() As String

    ''' <summary>
    ''' Returns Boolean, unlike the String results of every other function here. An omitted category
    ''' id arrives as 0.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(10)> _
    Function AssignFolderPermission(ByVal inUserEmail As String, ByVal inWebSpaceId As Integer, Optional ByVal inUserFirstname As String = "", Optional ByVal inUserLastName As String = "", Optional ByVal inUserUsername As String = "", Optional ByVal inUserPassword As String = "", Optional ByVal inCategoryId As Integer = 0) As Boolean

    <System.Runtime.InteropServices.DispId(11)> _
    Function CommencingDownload(ByVal inDestinationRootPath As String, ByVal inFileCategory As String, ByVal inWebSpace As String, ByVal inFilename As String) As String


#Region "File Download"
    <System.Runtime.InteropServices.DispId(12)> _
    Sub InitDownload()

#End Region


End Interface
