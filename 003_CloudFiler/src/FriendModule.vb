Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Net
Imports System.Text
Imports System.Security.AccessControl
Imports System.Data.SqlClient
Imports SCMLib

''' <summary>
''' Standard module, so every Friend member is shared across the program without qualification; its
''' fields are initialised in textual order on first use, which the Topdocs directory field further
''' down relies on.
''' </summary>
Module FriendModule

    Friend _sDemoMaxDate As String = "30/06/2016"

    ''' <summary>
    ''' Root data folder under the all-users application data folder; CheckJalvoNix and
    ''' CheckJalvoNixVersion scan its immediate subfolders.
    ''' </summary>
    Friend _sBPSDefaultPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "MELRILIX")
    ''' <summary>
    ''' Per-product configuration folder beneath the root. The product name is split on a capital V
    ''' and the trimmed text before the first V is used, so "Sample App V2" gives "Sample App",
    ''' while a name with an earlier capital V, such as "My Viewer V2", is cut to "My". The undo
    ''' log, config.ini and the webspace XML are all looked up here.
    ''' </summary>
    Friend _sConfigDefaultPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "MELRILIX", Trim(Split(My.Application.Info.ProductName, "V")(0)))
    ''' <summary>
    ''' Same layout under the older root folder name, built with the same product-name rule as the
    ''' current paths.
    ''' </summary>
    Friend _sOldBPSDefaultPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BPS")
    Friend _sOldConfigDefaultPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BPS", Trim(Split(My.Application.Info.ProductName, "V")(0)))

    Friend Const LICENCEFILENAME As String = "machine.ini"
    ''' <summary>
    ''' INI file in the configuration folder; its General section supplies the portal and
    ''' systemsettings folders used by the control-file functions.
    ''' </summary>
    Friend Const PORTALFILENAME As String = "config.ini"
    ''' <summary>
    ''' Control XML whose Config children are counted by GetNumberOfUsers, GetLastChildNumber and
    ''' CheckIfUserExists; it is read from the systemsettings folder named in config.ini.
    ''' </summary>
    Friend Const PORTALCONTROLFILE As String = "control.xml"
    Friend Const JALVONIXPERSONALFILE As String = "personalfiler_"
    ''' <summary>
    ''' Undo log in the configuration folder; WriteUndoList pushes a line onto its top and
    ''' ReWriteUndoList pops the top line off.
    ''' </summary>
    Friend Const UNDOLISTFILENAME As String = "cf_undo_log.txt"
    Friend SPORKEVENT As String
    ''' <summary>
    ''' Sub-folder that receives the daily audit logs written by writeReport.
    ''' </summary>
    Friend Const FOLDERMATELOGFILEPATH As String = "Logfiles"
    ''' <summary>
    ''' Webspace list read by the webspace lookups; each webspace element needs both a name and an
    ''' id attribute.
    ''' </summary>
    Friend Const SCMWEBSPACEFILENAME As String = "folderInfo.xml"

#Region "Security Module 4.0 Files"

    Friend bApplicationError As Boolean = False
    Friend bApplicationCanLoad As Boolean = False
    Friend bLoadLicenceDialog As Boolean = False
    Friend bRegistrationCancel As Boolean = False
    Friend bUserExceeds As Boolean = False
    ''' <summary>
    ''' Folder for the per-user startup log and the base of the Topdocs directory field; that field
    ''' reads this one while the module initialises, so this declaration must stay above it.
    ''' </summary>
    Friend sLaunchLogFilepath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "MELRILIX", "Cloud Filer")
    ''' <summary>
    ''' File name suffix for the startup log; the Windows logon name is prepended with no separator,
    ''' giving one log per user in the same folder.
    ''' </summary>
    Friend sLaunchLogFiles As String = "CloudFiler_Startup.log"

    ' Registration variables
    Friend sProductName, sRegName, sRegEmail, sKey1, sKey2, sKey3, slastProgramUsed As String
    Friend sLicenceNo, sDocType, sTS, sTodayRunAsTrial As String,
        bTodayRunAsTrial As Boolean = False,
        bRunAsDemo As Boolean = False


#End Region

    Friend bUseSystemSettings As Boolean = False

    Friend oGroupedDS As DataSet
    Friend oAllDocDS As DataSet

    '// Default Sort Order, base on last write date, descending order
    Friend sDefaultSortBaseOn As String = "DateModified",
        sDefaultSortOrder As String = "DESC",
        sDefaultExpresion As String = "1=1"

    ''' <summary>
    ''' Used as the WinUser key in every Jet query below; when it is Nothing the queries bind an
    ''' empty string instead.
    ''' </summary>
    Friend sWindowsUserName As String
    ''' <summary>
    ''' Prefixes both the startup log and the daily audit log file names.
    ''' </summary>
    Friend sWindowLogonName As String

    Friend sWindowsDomainName As String
    Friend sCurrentUserHaveAccess As Boolean = False

    Friend sTooltipText As String = ""

    Friend sLastStartupLogFileDate As String = ""          '// stores date of the last modified date of the log file

    Friend bUndoFileIsEmpty As Boolean                '//indicates if undo files is empty
    Friend sFileCurrentlyCopied As String = ""        '// stores file currently copied
    Friend sDestinationFileCurrentlyCopied As String = ""        '// stores destionation file currently copied

    Friend bTimeOut As Boolean = True

    Friend bInvalidCharDetected As Boolean = False


    ''' <summary>
    ''' Defaults to the date fourteen days before the module was first used, as day/month/year text;
    ''' LoadSystemSetting replaces it when the settings tables hold a userdatefilter row.
    ''' </summary>
    Friend sDateFilter As String = Now.AddDays(-14).ToString("dd/MM/yyyy")
    Friend sSelectedDateFilter As String
    Friend sSelectedFileCurrentlyDragged As String


    Friend bFirstTimeLoad As Boolean = True

    '//File Server Parameters
    Friend sFileServerName As String = ""                    '// store name of the file server to look the files at
    Friend sFileServerLocation As String = ""             '// store location of the file server

    Friend sDMClientCodeToSearch As String = ""                 '// client folder to search for mobile devices
    Friend sCloudPortalPath As String                 '// store cloudport default path
    Friend sConfigurationPathFromFile As String
    Friend sMobileDevicePathFromFile As String
    Friend sPhoneDevicePathFromFile As String
    Friend sClientFolderPathFromFile As String

    '// background color used
    Friend _backgroundColor As Color = ColorTranslator.FromHtml("#646464")

    ''' <summary>
    ''' Full path to the Jet configuration database; LoadSystemSetting, SaveUserOptions and
    ''' SaveDateFilterUserOptions build their connection strings from it, so it must be set before
    ''' any of them runs or their Open call fails into the catch block.
    ''' </summary>
    Friend _sConfigDBFullpath As String = "",
        bAlwaysShowFiles As Boolean = False,
        bOverrideNoPrompt As Boolean = False,
        bAlwaysShowFmilyGroup As Boolean = False,
        sDefaultCloudView As String = "",
        sDefaultIntegrationView As String = "",
        sIntegrationType As String = ""


    ''' <summary>
    ''' Table names spliced directly into the SQL text below, so each must be a valid Jet
    ''' identifier; the security and user tables are created on demand, with fixed column layouts,
    ''' when a query against them fails.
    ''' </summary>
    Friend sHeaderTable As String = "sysHeader"
    Friend sValueTable As String = "sysValue"
    Friend sSecTable As String = "syssec"
    Friend sUserTable As String = "usertb"
    Friend settingTable As String = "SystemSettings"
    Friend Const CONFIGSUBFOLDER As String = "CLOUDFILER"
    Friend Const DATABASENAME As String = "cpconfig.mdb"

    '//Paper Buster Variables
    Friend bJalvoNixInstalled As Boolean = False
    ''' <summary>
    ''' CheckJalvoNixVersion adds to this count on every call without resetting it, so it holds the
    ''' total over all calls made so far.
    ''' </summary>
    Friend iNumberOfJalvoNix As Integer = 0
    Friend sJalvoNixType As String = ""
    Friend sToBeFolder As String = ""
    Friend sToBeFolderFullPath As String = ""

    ''' <summary>
    ''' Per-user options loaded from the user table by LoadSystemSetting: the type, the to-be folder
    ''' name and path, and the client folder path.
    ''' </summary>
    Friend _PB_Type As String = "",
        _PB_Folder As String = "",
        _PB_FolderPath As String = "",
        _PB_SVR As String = "",
        _ClientFolderPath As String = ""

    ''' <summary>
    ''' ODBC data source settings from the dsn, dsnlogin and dsnpassword rows; TestDSNConnection
    ''' takes the same three parts.
    ''' </summary>
    Friend sDsn As String
    Friend sDsnLogin As String
    Friend sDsnPassword As String

    ''' <summary>
    ''' Filled from the usecfpath row by VB string-to-Boolean conversion, so the stored text must be
    ''' True, False or a number.
    ''' </summary>
    Friend _useCFPath As Boolean = False

    Friend sTableView As String

    '//Use client list
    Friend sDataFields As String

    '// Use client list, only if search paramater has the same value
    Friend _UseClientList As String = "",
        _AlwaysUseFolderList As String = ""

    '// Use SCM variables
    Friend iUseSCM As Integer = 0,
        sSCMUri As String = "",
        sSCMUsername As String = "",
        sSCMPassword As String = ""

    '// web space collected
    Friend gaWebSpaces As ArrayList
    ''' <summary>
    ''' SCM client created lazily by GetNewWebSpaceListing and GetWebspaceFiles from the URI and
    ''' credentials current at that moment and then reused, so later changes to those settings have
    ''' no effect until this field is set back to Nothing.
    ''' </summary>
    Friend oScmMelrilix As SCMCCHClass

    '// object used to storing client paramaters
    Friend sSCMParam As String = ""

    '// object used to store document description 
    Friend sSCMFileDescr As String = ""

    '// SCM Start and End Date to filter
    Friend sSCMStartDate As Date
    Friend sSCMEndDate As Date

    '// object user to store whether notification is used
    Friend sSCMNotification As SCMNOTIFICATIONS = SCMNOTIFICATIONS.DONOT

    '// Use sharepoint to upload file
    Friend sSPParam As String = ""
    ''' <summary>
    ''' SharePoint settings: the stored password passes through DecodeText on load, and iUseMSSp is
    ''' reset to 0 for any stored value other than 1.
    ''' </summary>
    Friend iUseMSSp As Integer = 0,
        sSPSiteUri As String = "",
        sSPUsername As String = "",
        sSPPassword As String = "",
        sSPFolder As String = "",
        sSPCustomRootFolder As String = ""
    ''' <summary>
    ''' 1 when the spcustomrootfoldercheck row equals 1, otherwise 0.
    ''' </summary>
    Friend iUSECustomRootFolder As Integer = 0

    '//SharepointClass
    Friend _oSharepoint As New SharepointClass

    '// File Site Parameters
    Friend bUseFileSite As Boolean
    ''' <summary>
    ''' File site settings from the filesite rows; the password is decoded with DecodeText on load
    ''' and the enable flag is read with CBool.
    ''' </summary>
    Friend sFileSiteServer As String
    Friend sFileSiteDatabase As String
    Friend sFileSiteLogin As String
    Friend sFileSitePassword As String
    Friend sFileSiteCustom1 As String
    Friend sFileSiteCustom2 As String
    Friend sFileSiteCustom3 As String
    Friend oFileSIte As FileSiteClass
    Friend oFileSiteContents As IManage.IManContents

    '// remote access
    Friend _sPortalURL As String

#Region "Topdocs Variables"

    Friend bTopdocsDocOrderError As Boolean = False
    Friend sSelectedTopdocsClient As String = ""
    Friend sTopdocsDocumentOrderedFilename As String = "TopdocsOrderDocument"
    Friend sTopdocsDocumentOrderedExtention As String = ".xml"
    ''' <summary>
    ''' Built while the module initialises. CheckBackSlash appends a forward slash when the log
    ''' folder has no trailing separator, so the value ends with a forward slash, Topdocs and a
    ''' backslash; Windows path handling accepts the mixed separators.
    ''' </summary>
    Friend sTopDocsDirectoryPath As String = CheckBackSlash(sLaunchLogFilepath) & "Topdocs\"
    Friend bInitialisedTopDocs As Boolean = False
    ''' <summary>
    ''' Default endpoint, replaced by the topdocsurl row when LoadSystemSetting runs.
    ''' </summary>
    Friend sTopdocsURL As String = "http://test.mydocumentportal.com.au/appwebsite"
    Friend sTopdocsURLRegistrationParam As String = "API"
    Friend Const sBPSTopDocsKey As String = "YOUR_TOPDOCS_API_KEY"
    Friend Const sTopdocsProvider As String = "JALVONIX"
    Friend Const sXMLFileForTopdocs As String = "TopdocsJobFileOrder.xml"
    Friend Const sTopDocEncryptKey As String = "YOUR_TOPDOCS_ENCRYPTION_KEY"
    Friend Const sTopDocsIV As String = "YOUR_TOPDOCS_IV"
    ''' <summary>
    ''' Selects the PadByte branch that writes zero bytes followed by a final byte derived from the
    ''' pad count.
    ''' </summary>
    Friend Const iTopdocsPadScheme As Integer = 3
    Friend iNumberOfMultiRecords As Integer

    ''' <summary>
    ''' Parameter names and page names stored as fixed arrays, so adding or reordering entries
    ''' shifts the position of every entry after it.
    ''' </summary>
    Friend sTopDocURLParam() As String = {"key", "TplID", "SLP", "Provider", "JobClientRef", "FullService", "JobFile", "ClientId"}
    Friend sTopDocPages() As String = {"TPPLoginExt.aspx", "Payment.aspx", "RegistrationNewClient.ashx", "RegistrationExistingClient.ashx", "LoginTest.ashx", _
                                        "ChangePassword.ashx", "OrderDocument.ashx", "SupplementaryFile.ashx", "DownloadDocument.ashx", "DownloadInvoice.ashx"}

    Friend aTopdocsCompanyAndTrust() As String = {"Company Registration - Standard Pty Ltd or SMSF Trustee", "Company Registration with Seal - Standard Pty Ltd or SMSF Trustee",
                                                        "Upgrade the Constitution of an existing Company - email form", "Discretionary Trust Establishment", "Unit Trust Establishment - Fixed Unit Trust",
                                                        "Unit Trust Establishment - Non-Fixed Unit Trust"}
    Friend aTopdocsSMSFEstablishmentAndDeedDocumentation() As String = {"Update the Trust Deed of an existing SMSF", "SMSF Establishment (with the option to register a Company and/or ABN)",
                                                                        "SMSF Investment Stategy", "SMSF Lost Deed", "SMSF Trustee Change", "SMSF Custodian Trust Package - for Bank Loan transactions - email form",
                                                                         "SMSF Custodian Trust and Loan Package - for Related Party Loan transactions - email form"}
    Friend aTopDocsCompanyRegistrationElements() As String = {"Company_Name_reserved", "Company_Name_reservation_no", "Company_Name_reservation_applicant",
                                                                "Company_Name_reserved_applicant_gn", "Company_Name_reserved_applicant_fn", "Company_Name_reserved_applicant_comp",
                                                                "Company_Name_Type", "Company_Name", "Company_Type", "Company_Name_ACN_Legal_Element", "Company_Name_Sameas_Business_Name",
                                                                "RBN_ACT_txt", "RBN_NSW_txt", "RBN_NT_txt", "RBN_QLD_txt", "RBN_SA_txt", "RBN_TAS_txt", "RBN_VIC_txt", "RBN_WA_txt",
                                                                "State_Law", "SP_Company", "Company_Sole_Purpose_Declaration", "Share_Price", "Company_Registered_Address_CareOF",
                                                                "Company_Registered_Address_Floor", "Company_Registered_Address_Street", "Company_Registered_Address_Suburb",
                                                                "Company_Registered_Address_State", "Company_Registered_Address_Pcode", "Company_Occupy", "Company_Registered_Address_occupier",
                                                                "Company_Principal_Address_CareOF", "Company_Principal_Address_Floor", "Company_Principal_Address_Street", "Company_Principal_Address_Suburb",
                                                                "Company_Principal_Address_State", "Company_Principal_Address_Pcode", "Company_Meeting_Address_CareOF", "Company_Meeting_Address_Floor",
                                                                "Company_Meeting_Address_Street", "Company_Meeting_Address_Suburb", "Company_Meeting_Address_State", "Company_Meeting_Address_Pcode", "Officeholder_Type",
                                                                "Officeholder_Name_Given", "Officeholder_Name_Family", "Officeholder_Address_Floor", "Officeholder_Address_Street", "Officeholder_Address_Suburb",
                                                                "Officeholder_Address_State", "Officeholder_Address_Pcode", "Officeholder_POB_State", "Officeholder_POB_City", "Officeholder_POB_Country",
                                                                "Officeholder_DOB", "All_Shareholder_Type", "All_Shareholder_J1_Type", "All_Shareholder_J2_Type",
                                                                "All_Shareholder_held_in_Trust", "Held_in_Trust_For_All", "All_Shareholder_Name_Given",
                                                                "All_Shareholder_Name_Family", "All_Shareholder_Name_Co", "All_Shareholder_ACN_Provided", "All_Shareholder_ACN",
                                                                "All_Shareholder_Company_D_1", "All_Shareholder_Company_D_2", "All_Shareholder_Address_Floor", "All_Shareholder_Address_Street",
                                                                "All_Shareholder_Address_Suburb", "All_Shareholder_Address_State", "All_Shareholder_Address_Pcode", "All_Shareholder_Address_Country",
                                                                "All_Shareholder_Name_Given_J1", "All_Shareholder_Name_Family_J1", "All_Shareholder_Name_J1_Co", "All_Shareholder_J1_ACN_Provided",
                                                                "All_Shareholder_J1_ACN", "All_Shareholder_Company_J1_D_1", "All_Shareholder_Company_J1_D_2", "All_Shareholder_Address_J1_Floor",
                                                                "All_Shareholder_Address_J1_Street", "All_Shareholder_Address_J1_Suburb", "All_Shareholder_Address_J1_State", "All_Shareholder_Address_J1_Pcode",
                                                                "All_Shareholder_Address_J1_Country", "All_Shareholder_Name_Given_J2", "All_Shareholder_Name_Family_J2", "All_Shareholder_Name_J2_Co",
                                                                "All_Shareholder_J2_ACN_Provided", "All_Shareholder_J2_ACN", "All_Shareholder_Company_J2_D_1", "All_Shareholder_Company_J2_D_2", "All_Shareholder_Address_J2_Floor",
                                                                "All_Shareholder_Address_J2_Street", "All_Shareholder_Address_J2_Suburb", "All_Shareholder_Address_J2_State", "All_Shareholder_Address_J2_Pcode",
                                                                "All_Shareholder_Address_J2_Country", "All_Shareholder_Share_Class", "All_Shareholder_Share_Number", "All_Shareholder_Paid_Type", "Applicant_Name_Given",
                                                                "Applicant_Name_Family", "Applicant_Address_Floor", "Applicant_Address_Street", "Applicant_Address_Suburb", "Applicant_Address_State",
                                                                "Applicant_Address_Pcode", "Manual_Review_Requested", "CT_Chair", "Member_Chair"}

#End Region

    Friend oTabletNodes As TreeNode,
        oCloudNodes As TreeNode,
        oPhoneNode As TreeNode,
        oJalvoNixNode As TreeNode,
        oSCMNodes As TreeNode,
        oSPNode As TreeNode

    ''' <summary>
    ''' Running counters: GetDirectoryListing resets both to 0 and GetNumberOfCurrentDirectoryCount
    ''' adds to them; nothing else in this module writes them.
    ''' </summary>
    Friend iNumberOfLoadedDoc As Integer = 0
    Friend iNumberOfLoadedFolder As Integer = 0

    Friend sCurrentViewDisplay As String = ""

    Friend sSelectedClientOnTheList As String = ""

    Friend sClientCode As String = ""
    Friend sFirstname As String = ""
    Friend slastname As String = ""
    Friend sSearchText As String = ""

    '// store local or cloud text
    Friend sLocalSelectedText As String = ""
    Friend sCloudSelectedText As String = ""

    '// variables that store directories
    Friend aLocalDirectories As Array
    Friend aCloudDirectories As Array

    '/// http variables
    Friend oHTTPRequest As HttpWebRequest
    Friend oHTTPResponse As HttpWebResponse

    Friend oStreamResponse As Stream
    Friend oStreamReaderResponse As StreamReader
    Friend oStreamRequest As Stream

    Friend oHTTPErrorRequest As HttpWebRequest
    Friend oHTTPErrorResponse As HttpWebResponse

    ''' <summary>
    ''' Each value doubles as an image index: GetDirectoryListing and IterateThroughDirectory assign
    ''' the enum value straight to ImageIndex, and a missing root falls back to 2. The values are
    ''' fixed numbers rather than declaration order, so they must match the positions in the image
    ''' list. writeReport calls also pass CLOUDFOLDER as their status, where its 0 means an Info
    ''' entry.
    ''' </summary>
    Friend Enum TREEVIEWTYPE
        CLOUDFOLDER = 0
        PORTAL = 1
        FOLDERGRAY = 2
        MOBILEDEVICE = 3
        LOCALDIRECTORY = 6
        PHONEDEVICE = 5
        JALVONIX = 4
    End Enum

    ''' <summary>
    ''' Each member is its letter's character code, so MAILBOOK is 77, FILLER 70, SMS 83 and
    ''' SMSREMINDERS 82.
    ''' </summary>
    Friend Enum PRODUCT
        MAILBOOK = Asc("M")
        FILLER = Asc("F")
        SMS = Asc("S")
        SMSREMINDERS = Asc("R")
    End Enum

#Region "Enumerators"
    ''' <summary>
    ''' Values are implicit: PROMPT is 0, ALWAYS 1 and DONOT 2, which is what stored numeric text
    ''' must use.
    ''' </summary>
    Friend Enum SCMNOTIFICATIONS
        PROMPT
        ALWAYS
        DONOT
    End Enum

    Friend Enum TOPDOCDOCUMENTTYPE
        COMPANYREGISTRATION = 169
        DISCRETIONARYTRUST = 200
        UNITTRUSTFIXED = 154
        UNITTRUSTNONFIXED = 174
        COMPANYSUPERFUND = 205
        ACCOUNTBASEPENSION = 143
        TRANSITIONRETIREMENTINCOMESTREAM = 172
        PENSIONRESET = 171
    End Enum

    ''' <summary>
    ''' Selects the branch in SaveUserOptions: SECURITY writes the per-user credential row, SETTINGS
    ''' writes a per-user option row.
    ''' </summary>
    Friend Enum OPTIONTYPE
        SECURITY = 1
        SETTINGS = 2
    End Enum

    Public Enum ModerationStatusType As Integer
        ''' <summary>
        ''' none is -1 so that it lies outside the 0 to 4 range of the other states.
        ''' </summary>
        none = -1
        Approved = 0
        Denied = 1
        Pending = 2
        Draft = 3
        Scheduled = 4
    End Enum

#End Region

    ' Structure used by the ShellExecuteEx shell function
    ' to know how, and what to execute.
    <StructLayout(LayoutKind.Sequential)> Private Structure SHELLEXECUTEINFO
        ''' <summary>
        ''' Fields must keep this order and these types, because sequential layout marshals them in
        ''' declaration order to match the native structure; DisplayFileProperties sets cbSize from
        ''' Marshal.SizeOf before each call.
        ''' </summary>
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As IntPtr
        Public lpVerb As String
        Public lpFile As String
        Public lpParameters As String
        Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        Public lpClass As String
        Public hkeyClass As IntPtr
        Public dwHotKey As Integer
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Structure

    Private Const SW_SHOW As Integer = 5
    ''' <summary>
    ''' Decimal 12 is hexadecimal 0C, the flag that makes the shell resolve the verb through the
    ''' item's context menu, which the properties verb needs.
    ''' </summary>
    Private Const SEE_MASK_INVOKEIDLIST As Integer = 12

    ' The ShellExecuteEx API.  See explanation for the
    ' SHELLEXECUTEINFO structure.
    Private Declare Function ShellExecute Lib "shell32.dll" _
            Alias "ShellExecuteEx" (ByRef s As SHELLEXECUTEINFO) As Integer


    ''' <summary>
    ''' Machine-wide registry keys tried in this order by the registry loader further down: the two
    ''' native keys fill the x64 path field, and the two Wow6432Node keys, where 32-bit installs on
    ''' 64-bit Windows register, fill the x86 field.
    ''' </summary>
    Friend Const MYOBAE_HKLM_CENTRAL_KEY = "SOFTWARE\VALNEVIK\Central"
    Friend Const MYOBAE_HKLM_VPM_KEY = "SOFTWARE\VALNEVIK\VPM"
    Friend Const MYOBAE_HKLM_WOW_CENTRAL_KEY = "SOFTWARE\Wow6432Node\VALNEVIK\Central"
    Friend Const MYOBAE_HKLM_WOW_VPM_KEY = "SOFTWARE\Wow6432Node\VALNEVIK\VPM"
    ''' <summary>
    ''' Per-user key under HKEY_CURRENT_USER whose employee id or user name the registry loader
    ''' turns into the author id.
    ''' </summary>
    Friend Const MYOBAE_VB_CENTRAL_LOGIN_KEY = "SOFTWARE\VB and VBA Program Settings\CentralConnection\Login"
    Friend Const MYOBAE_DEPLOYFOLDER_KEY = "DeployFolder"
    Friend Const MYOBAE_CONNKEY_KEY = "ConnKey"
    Friend Const MYOBAE_USER_KEY = "User"
    Friend Const MYOBAE_EMPID_KEY = "EmpId"

#Region "Valnevik Document Management "

    ''' <summary>
    ''' In a VB declaration list an As clause applies to every preceding name that lacks its own, so
    ''' the two counts are Integer, the six names from the latest folder through the filing cabinet
    ''' id are String, the assignment, standard and document type ids are Integer, and the created
    ''' date is a Date.
    ''' </summary>
    Friend _DM_CURRENT_FILES_COUNT As Integer,
        _DM__MAXIMUM_NUMBER_OF_FILES As Integer,
         _DM_LATEST_FS_FOLDER,
        _DM_FILESTORE,
        _DM_DATACONNECTIONSTRING,
        _DM_FILENAME,
        _DM_NEWFILENAME,
        _DM_FILINGCABINETID As String,
        _DM_ASSIGNMENTID,
        _DM_STANDARDID,
        _DM_DOCUMENTTYPEID As Integer,
        _DM_DOCUMENTDATCREATED As Date

    Friend _DM_FILESTORE_SERVER As String
    Friend _DM_FILESTORE_PORT As Integer
    Friend _DM_FILESTORE_MODE As String
    Friend _DM_MAXIMUMTRY As Integer
    Friend _DM_CONTACTID As Integer = 0
    ''' <summary>
    ''' Author id for document searches: 0 means not yet resolved; the registry loader fills it from
    ''' the stored employee id or, failing that, from a name lookup. A failed lookup leaves -1,
    ''' which is not 0, so the name lookup does not run again on later calls.
    ''' </summary>
    Friend _DM_AUTHORID As Integer
    ''' <summary>
    ''' Folder holding the lookup file; the path resolver sets it only when the file is found there,
    ''' and otherwise it keeps its earlier value, which starts as an empty string.
    ''' </summary>
    Friend _sValnevikAECentralPath As String = ""
    Friend _ValnevikAEConnectionString As String = ""
    ''' <summary>
    ''' Folders read from the registry; both start as Nothing, which the path resolver and the
    ''' registry loader test for.
    ''' </summary>
    Friend _sValnevikAECentralConfigx64 As String
    Friend _sValnevikAECentralConfigx86 As String
    ''' <summary>
    ''' Name of the XML file searched for in those folders; its /Params/ConnectionString nodes
    ''' supply the database connection string.
    ''' </summary>
    Friend _sValnevikAECentralConfig As String = "lookup.xml"
    ''' <summary>
    ''' Shared XML document and node list reused by the connection-string loader and every webspace
    ''' lookup; each call replaces them, so their contents belong to whichever of those ran last.
    ''' </summary>
    Friend _oXMLDocument As XmlDocument
    Friend _oXMLNodeList As XmlNodeList

    '// VALNEVIK AE Validation
    Friend _DM_AUTHORITYID As String
    ''' <summary>
    ''' Credentials for the current Windows user, read from the security table by LoadSystemSetting
    ''' with the password passed through DecodeText.
    ''' </summary>
    Friend _DM_USERNAME As String
    Friend _DM_PASSWORD As String

#End Region

    ''' <summary>
    ''' Returns True when at least one other process has the same name as this one. UBound is one
    ''' less than the array length: with this instance alone the array has one entry, UBound is 0
    ''' and the result is False; a second copy makes UBound 1 and the result True.
    ''' </summary>
    Friend Function PrevInstance() As Boolean

        'Return the count of the array that holds all the
        'processes that have the same name as this one.
        'If the result is > 0 then one or more processes
        'exist, so return True

        Console.WriteLine(Process.GetCurrentProcess.ProcessName)

        If (UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName))) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Converts text to an Integer, mapping the empty string, and Nothing, which VB compares equal
    ''' to it, to 0. Any other text goes through VB's implicit conversion, so "42" gives 42 and
    ''' non-numeric text throws InvalidCastException to the caller.
    ''' </summary>
    Friend Function NullToZero(ByVal inValue As String) As Integer

        If inValue = "" Then
            Return 0
        Else
            Return inValue
        End If

    End Function

    ''' <summary>
    ''' Returns the number of Config child nodes in the control file, as text. It checks that
    ''' config.ini exists, moves any control file still in the portal folder into the systemsettings
    ''' folder, and then counts from there. A failure in those setup steps shows a message and
    ''' returns "-1"; a failure while reading the XML returns an empty string.
    ''' </summary>
    Friend Function GetNumberOfUsers() As String

        Dim sUserData As String,
            sConfigFileLoc As String,
            sPortalLoc As String,
            sLastNodeNumber As String,
            sNumberOfChildNodesValue As String

        Dim sReturnValue As String = ""

        Try

            If Not File.Exists(Path.Combine(_sConfigDefaultPath, PORTALFILENAME)) Then
                Throw New Exception("Configuration file not found!, or you don't have access to the file" & vbNewLine &
                        "Please run Cloud Filer Admin for setup")
            End If

            '// capture the portal location from the configation in INI
            sPortalLoc = INIRead(Path.Combine(_sConfigDefaultPath, PORTALFILENAME), "General", "portal", "")

            '// check if the control xml file exist in the new location
            If sPortalLoc <> "" Then
                ' Migration step: a control file still in the portal folder is copied over any
                ' copy in the systemsettings folder and then deleted, so after one successful run
                ' only the systemsettings copy exists and this branch is skipped.
                If File.Exists(Path.Combine(sPortalLoc, PORTALCONTROLFILE)) Then

                    '// copy file to the new location then delete the original file
                    File.Copy(Path.Combine(sPortalLoc, PORTALCONTROLFILE), Path.Combine(INIRead(Path.Combine(_sConfigDefaultPath, PORTALFILENAME), "General", "systemsettings", ""), PORTALCONTROLFILE), True)

                    '// delete the original file
                    File.Delete(Path.Combine(sPortalLoc, PORTALCONTROLFILE))

                End If
            End If

            '// capture the portal location from the configation in INI
            sPortalLoc = INIRead(Path.Combine(_sConfigDefaultPath, PORTALFILENAME), "General", "systemsettings", "")

            '// check if it's not zero length string
            If sPortalLoc = "" Then
                ' An empty systemsettings entry stops here, before any file in that folder is
                ' touched.
                Throw New Exception("Configuration path not found, or you don't have access to the directory")
            End If

            '// check if the directory exists
            If Not Directory.Exists(sPortalLoc) Then
                Throw New Exception("Configuration directory not found, or you don't have access to the directory")
            End If

            '// check if the file exists in the given directory
            If Not File.Exists(Path.Combine(sPortalLoc, PORTALCONTROLFILE)) Then
                Throw New Exception("Configuration control not found, of you don't have access to the file")
            End If

            ' The inner catch absorbs XML read failures, such as a control file caught part-way
            ' through copying, so the result stays empty instead of raising a message.
            Try

                '// catch current user count
                sLastNodeNumber = GetAttribute(Path.Combine(sPortalLoc, PORTALCONTROLFILE), "Config", "numberOfChild")

                '// catch last node number
                sNumberOfChildNodesValue = GetMaxNumberOfNode(Path.Combine(sPortalLoc, PORTALCONTROLFILE), "Config")

                sReturnValue = sNumberOfChildNodesValue

            Catch ex As Exception

                '// this is to catch bug, when file is not completed copied, it will not throw and exception

            End Try

        Catch ex As Exception

            '// This is to reflect that there is a bug when counting for the number of users that exists
            sReturnValue = -1
            ' The -1 is stored before the message is shown, so the caller receives "-1" once the
            ' user dismisses it.
            MsgBox("GetNumberOfUsers, " & ex.Message)

        End Try

        Return sReturnValue

    End Function

    ''' <summary>
    ''' Returns the userId attribute from the Users node selected by passing the Config child count
    ''' to GetAttributeAtNode. It reads only from the systemsettings folder and does not move the
    ''' control file as GetNumberOfUsers does. Val turns the text into a number, so an empty result
    ''' from any failure gives 0 and "12abc" gives 12.
    ''' </summary>
    Friend Function GetLastChildNumber() As Integer

        Dim sUserData As String,
            sConfigFileLoc As String,
            sPortalLoc As String,
            sLastNodeNumber As String,
            sNumberOfChildNodesValue As String

        Dim sReturnValue As String = ""

        Try

            If Not File.Exists(Path.Combine(_sConfigDefaultPath, PORTALFILENAME)) Then
                Throw New Exception("Configuration file not found, of you don't have access to the file")
            End If

            '// capture the portal location from the configation in INI
            sPortalLoc = INIRead(Path.Combine(_sConfigDefaultPath, PORTALFILENAME), "General", "systemsettings", "")

            '// check if it's not zero length string
            If sPortalLoc = "" Then
                Throw New Exception("Configuration path not found, or you don't have access to the directory")
            End If

            '// check if the directory exists
            If Not Directory.Exists(sPortalLoc) Then
                Throw New Exception("Configuration directory not found, of you don't have access to the directory")
            End If

            '// check if the file exists in the given directory
            If Not File.Exists(Path.Combine(sPortalLoc, PORTALCONTROLFILE)) Then
                Throw New Exception("Configuration control not found, of you don't have access to the file")
            End If

            Try

                '// catch last node number
                sNumberOfChildNodesValue = GetMaxNumberOfNode(Path.Combine(sPortalLoc, PORTALCONTROLFILE), "Config")

                sLastNodeNumber = GetAttributeAtNode(Path.Combine(sPortalLoc, PORTALCONTROLFILE), "Users", "userId", sNumberOfChildNodesValue)

                sReturnValue = sLastNodeNumber

            Catch ex As Exception

                '// this is to catch bug, when file is not completed copied, it will not throw and exception

            End Try

        Catch ex As Exception

            MsgBox("GetLastChildNumber, " & ex.Message)

        End Try

        '// no number read gives 0
        Return Val(sReturnValue)

    End Function

    ''' <summary>
    ''' Returns True when the numberOfChild attribute on Config equals the counted number of Config
    ''' children, compared as text, so "3" matches "3" but "03" does not. Every failure returns
    ''' False; setup failures also show a message.
    ''' </summary>
    Friend Function CheckIfUserExists(ByVal inUname As String) As Boolean

        Dim sUserData As String,
            sPortalLoc As String,
            sLastNodeNumber As String,
            sNumberOfChildNodesValue As String

        Dim bReturnValue As Boolean = False

        Try

            If Not File.Exists(Path.Combine(_sConfigDefaultPath, PORTALFILENAME)) Then
                Throw New Exception("Configuration file not found, of you don't have access to the file")
            End If

            '// capture the portal location from the configation in INI
            sPortalLoc = INIRead(Path.Combine(_sConfigDefaultPath, PORTALFILENAME), "General", "systemsettings", "")

            '// check if it's not zero length string
            If sPortalLoc = "" Then
                Throw New Exception("Configuration path not found, or you don't have access to the directory")
            End If

            '// check if the directory exists
            If Not Directory.Exists(sPortalLoc) Then
                Throw New Exception("Configuration directory not found, of you don't have access to the directory")
            End If

            '// check if the file exists in the given directory
            If Not File.Exists(sPortalLoc & "\control.xml") Then
                Throw New Exception("Configuration control not found, of you don't have access to the file")
            End If

            Try

                '// catch current user count
                sLastNodeNumber = GetAttribute(Path.Combine(sPortalLoc, PORTALCONTROLFILE), "Config", "numberOfChild")

                '// catch last node number
                sNumberOfChildNodesValue = GetMaxNumberOfNode(Path.Combine(sPortalLoc, PORTALCONTROLFILE), "Config")

                If sLastNodeNumber = sNumberOfChildNodesValue Then
                    bReturnValue = True
                End If

            Catch ex As Exception

                '// this is to catch bug, when file is not completed copied, it will not throw and exception

            End Try

        Catch ex As Exception

            MsgBox("CheckIfUserExists, " & ex.Message)

        End Try

        Return bReturnValue

    End Function

    ''' <summary>
    ''' Ensures the startup log folder exists and records the current log's last write date in
    ''' sLastStartupLogFileDate. When inLoadingFirstTime is True it then recreates the log as an
    ''' empty file with a fresh header; File.Create truncates an existing file, so the first call of
    ''' a session replaces the previous session's log.
    ''' </summary>
    Private Sub CreateStartupLogFile(ByVal inLoadingFirstTime As Boolean)

        Dim oStreamWriter As StreamWriter   '// stream to write

        Dim oFileInfo As FileInfo   '// file info

        Try

            '// first check if the directory is there, if not create it

            Try

                If Not Directory.Exists(sLaunchLogFilepath) Then
                    ' CreateDirectory already builds every missing folder along the path; calling
                    ' Create on the returned DirectoryInfo does nothing further once the folder
                    ' exists.
                    Directory.CreateDirectory(sLaunchLogFilepath).Create()
                End If

            Catch ex As DirectoryNotFoundException

            End Try

            If File.Exists(Path.Combine(sLaunchLogFilepath, sWindowLogonName & sLaunchLogFiles)) Then
                '// Get the last write date of the log file
                oFileInfo = New FileInfo(Path.Combine(sLaunchLogFilepath, sWindowLogonName & sLaunchLogFiles))
                ' Captured before the recreate below, so on a first-time load it still reflects
                ' the previous session's last write, in day/month/year form.
                sLastStartupLogFileDate = oFileInfo.LastWriteTime.ToString("dd/MM/yyyy")
            End If


            If inLoadingFirstTime Then

                ' The stream is closed at once; its only job is to create or truncate the file so
                ' that WriteHeader can append to it.
                File.Create(Path.Combine(sLaunchLogFilepath, sWindowLogonName & sLaunchLogFiles), 1024, FileOptions.None).Close()
                WriteHeader(Path.Combine(sLaunchLogFilepath, sWindowLogonName & sLaunchLogFiles))

            End If


        Catch ex As Exception
            MsgBox("CreateStartupLog - can not create log file, please make sure you have proper access right")
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Ensures today's audit log exists in the log sub-folder and gives a newly created file its
    ''' header. The name follows the dd_MMM_yyyy pattern, whose month abbreviation depends on the
    ''' current culture, then the logon name and a fixed suffix, so a new file starts each day for
    ''' each user.
    ''' </summary>
    Private Sub CreateLogFile()

        Dim sFileMonthYearFilename As String
        Dim sAuditLogPath As String

        '// set file path
        sAuditLogPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "MELRILIX", "Cloud Filer", FOLDERMATELOGFILEPATH)

        '// set file name
        sFileMonthYearFilename = Now.ToString("dd_MMM_yyyy") & "_" & sWindowLogonName & "_CloudFiler" & "_AuditTrail.log"

        Try

            '// First, check if the folder exist
            If Not Directory.Exists(sAuditLogPath) Then
                Directory.CreateDirectory(sAuditLogPath)
            End If

            '// Check if the file exist
            If Not File.Exists(Path.Combine(sAuditLogPath, sFileMonthYearFilename)) Then
                File.Create(Path.Combine(sAuditLogPath, sFileMonthYearFilename), 1024, FileOptions.None).Close()

                '// Write Header to the Log file
                WriteHeader(Path.Combine(sAuditLogPath, sFileMonthYearFilename))
            End If

        Catch ex As Exception
            MsgBox("CreateLogFile - can not create log file, please make sure you have proper access right")
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Appends one timestamped line to today's audit log, creating the file and its header first if
    ''' needed. inReportStatus is converted to Boolean, so 0 writes an Info line and any non-zero
    ''' value, including the -1 used by the error paths, writes an Error line.
    ''' </summary>
    Public Sub writeReport(ByVal inText As String, Optional ByVal inReportStatus As Integer = 0)

        Const bLOGREADHEADER As Boolean = 0,
                bLOGWRITEHEADER As Boolean = 1

        Dim sFile As String,
            sLogFilePath As String

        Dim oStreamWriter As System.IO.StreamWriter   '// stream to write
        Dim sFileMonthYearFilename As String
        Dim sAuditLogPath As String

        ' Any non-zero status becomes True here; callers passing TREEVIEWTYPE.CLOUDFOLDER, whose
        ' value is 0, therefore get Info entries.
        Dim bLogReportFlag As Boolean = inReportStatus

        '// set file path
        sAuditLogPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "MELRILIX", "Cloud Filer", FOLDERMATELOGFILEPATH)

        '// set file name
        sFileMonthYearFilename = Now.ToString("dd_MMM_yyyy") & "_" & sWindowLogonName & "_CloudFiler" & "_AuditTrail.log"

        Try

            '// first check if the file exist or not
            Call CreateLogFile()

            If System.IO.File.Exists(System.IO.Path.Combine(sAuditLogPath, sFileMonthYearFilename)) Then

                ' Opened in append mode and closed after the single line, so each entry is on disk
                ' before the method returns.
                oStreamWriter = New StreamWriter(Path.Combine(sAuditLogPath, sFileMonthYearFilename), True)

                If bLogReportFlag = False Then

                    If Not (oStreamWriter Is Nothing) Then
                        ' The dd MMM yyyy hh ss tt format gives the 12-hour hour, the seconds and
                        ' the AM/PM marker, with no minutes field.
                        oStreamWriter.WriteLine("Info - " & Now.ToString("dd MMM yyyy hh ss tt") & vbTab & ": " & inText)
                    End If

                ElseIf bLogReportFlag = True Then

                    If Not (oStreamWriter Is Nothing) Then
                        oStreamWriter.WriteLine("Error - " & Now.ToString("dd MMM yyyy hh ss tt") & vbTab & ": " & inText)
                    End If

                Else
                    If Not (oStreamWriter Is Nothing) Then
                        oStreamWriter.WriteLine("Unknown - " & Now.ToString("dd MMM yyyy hh ss tt") & vbTab & ": " & inText)
                    End If
                End If

                oStreamWriter.Close()

            End If

        Catch ex As Exception
            MsgBox("writeReport - Error writing log" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Log file error")
        End Try

    End Sub


    ''' <summary>
    ''' Appends one timestamped line to the current user's startup log. Passing inLoadingFirstTime
    ''' as True first truncates the log and writes a fresh header, so the first message of a launch
    ''' starts a new file; later calls only append.
    ''' </summary>
    Public Sub writeStartupLog(ByVal intext As String, Optional ByVal inLoadingFirstTime As Boolean = False)

        Dim oStreamWriter As StreamWriter   '// stream to write

        Try

            '// Create the logfile
            CreateStartupLogFile(inLoadingFirstTime)

            If File.Exists(Path.Combine(sLaunchLogFilepath, sWindowLogonName & sLaunchLogFiles)) Then

                oStreamWriter = New StreamWriter(Path.Combine(sLaunchLogFilepath, sWindowLogonName & sLaunchLogFiles), True)

                If Not (oStreamWriter Is Nothing) Then
                    oStreamWriter.WriteLine(Now.ToString("dd MMM yyyy hh ss tt") & vbTab & ": " & intext)
                End If

                oStreamWriter.Close()

            End If

        Catch ex As Exception
            MsgBox("writeStartupLog - Error writing start up log" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Log file error")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Appends the banner from GetHeaderMessage to an existing log file; a missing file is skipped
    ''' without error, which is why callers create the file first.
    ''' </summary>
    Friend Sub WriteHeader(ByVal inLogFilePath As String)

        Dim oStreamWriter As StreamWriter   '// stream to write

        Dim sHeaderMessage As String
        sHeaderMessage = GetHeaderMessage()


        Try

            If File.Exists(inLogFilePath) Then

                oStreamWriter = New StreamWriter(inLogFilePath, True)

                If Not (oStreamWriter Is Nothing) Then
                    oStreamWriter.WriteLine(sHeaderMessage)
                End If

                oStreamWriter.Close()

            End If

        Catch ex As Exception
            MsgBox("WriteHeader - Error writing header log" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Log file error")
        End Try

    End Sub

    ''' <summary>
    ''' Appends the end-of-process banner; an empty path selects the current user's startup log.
    ''' </summary>
    Friend Sub WriteFooter(ByVal inLogFilePath As String)

        Dim oStreamWriter As StreamWriter   '// stream to write

        Dim sFooterMessage As String
        sFooterMessage = GetFooterMessage()

        Try

            If inLogFilePath = "" Then
                inLogFilePath = Path.Combine("" & sLaunchLogFilepath & "", sWindowLogonName & sLaunchLogFiles)
            End If

            If File.Exists(inLogFilePath) Then

                oStreamWriter = New StreamWriter(inLogFilePath, True)

                If Not (oStreamWriter Is Nothing) Then
                    oStreamWriter.WriteLine(sFooterMessage)
                End If

                oStreamWriter.Close()

            End If

        Catch ex As Exception
            MsgBox("WriteFooter - Error writing footer log" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Log file error")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the banner: a star rule, then the product name used as a format string with the major
    ''' and minor version as arguments {0} and {1}, a timestamp and a closing rule. If the product
    ''' name has no placeholders the version numbers do not appear, and a stray brace in it makes
    ''' String.Format throw.
    ''' </summary>
    Private Function GetHeaderMessage()

        Dim sReturnText = ""         '/ holds the text to return to the calling object

        sReturnText = "***********************************************************************************" & vbNewLine &
                        String.Format(My.Application.Info.ProductName, My.Application.Info.Version.Major, My.Application.Info.Version.Minor) &
                            " " & Now.ToString("dd MMM yyyy hh ss tt") & vbNewLine &
                        "***********************************************************************************" & vbNewLine

        Return sReturnText

    End Function

    ''' <summary>
    ''' Same layout as the header, preceded by a blank line and the END OF PROCESS rule.
    ''' </summary>
    Private Function GetFooterMessage()

        Dim sReturnText = ""         '/ holds the text to return to the calling object

        sReturnText = vbNewLine & "****************************************END OF PROCESS******************************" & vbNewLine &
                        String.Format(My.Application.Info.ProductName, My.Application.Info.Version.Major, My.Application.Info.Version.Minor) &
                            " " & Now.ToString("dd MMM yyyy hh ss tt") & vbNewLine &
                        "***********************************************************************************" & vbNewLine

        Return sReturnText

    End Function

    ''' <summary>
    ''' Pushes inUndoList onto the top of the undo log. Existing non-empty lines are read into a
    ''' 13-slot array, and the file is rewritten with the new line first followed by the old lines
    ''' at indices 0 to 11, so the log keeps the newest entry plus at most 12 older ones. With 13
    ''' old lines the thirteenth is dropped; more than 13 non-empty lines overflow the array during
    ''' the read, and the catch shows an error with the file unchanged.
    ''' </summary>
    Friend Sub WriteUndoList(ByVal inUndoList As String)

        Dim oStreamWriter As StreamWriter   '// stream to write
        Dim oStreamReader As StreamReader
        Dim aEachLine(12) As String
        Dim sEachLine As String
        Dim iLineCount As Integer

        Dim sUndoLogFilePath As String

        Try

            ' CheckDirectory adds a trailing separator so the file name can be appended directly;
            ' applying it twice changes nothing, because the second call already sees the
            ' separator.
            sUndoLogFilePath = CheckDirectory(CheckDirectory(_sConfigDefaultPath)) & UNDOLISTFILENAME

            If Not File.Exists(sUndoLogFilePath) Then
                File.Create(sUndoLogFilePath, 1024, FileOptions.None).Close()
            End If

            If File.Exists(sUndoLogFilePath) Then

                '//Read file
                oStreamReader = New StreamReader(sUndoLogFilePath)
                Do
                    sEachLine = oStreamReader.ReadLine            ' read Each Line in the text file

                    ' Blank lines are skipped, so the rewrite below removes them. VB treats
                    ' Nothing as equal to an empty string, so the non-short-circuit And does not
                    ' fail at end of file.
                    If sEachLine IsNot Nothing And sEachLine <> "" Then
                        aEachLine(iLineCount) = sEachLine
                        iLineCount += 1
                    End If

                Loop Until sEachLine Is Nothing
                oStreamReader.Close()

                '//Write pack to file

                oStreamWriter = New StreamWriter(sUndoLogFilePath, False)

                If Not (oStreamWriter Is Nothing) Then
                    oStreamWriter.WriteLine(inUndoList)
                    ' UBound is 12, so the loop stops at index 11, the twelfth old line.
                    For iLineCount = 0 To UBound(aEachLine) - 1
                        If Not aEachLine(iLineCount) Is Nothing Then
                            oStreamWriter.WriteLine(aEachLine(iLineCount))
                        End If
                    Next
                End If
                oStreamWriter.Close()

            End If

        Catch ex As Exception
            MsgBox("WriteUndoList - Error writing undo log" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Write file error")
        Finally
            aEachLine = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Pops the top of the undo log: it returns the first non-empty line and rewrites the file with
    ''' the lines that were at indices 1 to 11. Leading blank lines are passed over because the
    ''' return value is refreshed on each read until a line is stored. A missing file returns an
    ''' empty string and writes nothing, an empty file returns Nothing, and an error shows a message
    ''' and returns Nothing.
    ''' </summary>
    Friend Function ReWriteUndoList() As String

        Dim oStreamWriter As StreamWriter   '// stream to write
        Dim oStreamReader As StreamReader
        Dim aEachLine(12) As String
        Dim sEachLine As String
        Dim sReturnText As String = ""
        Dim iLineCount As Integer

        Try

            If File.Exists(Path.Combine(_sConfigDefaultPath, UNDOLISTFILENAME)) Then

                '//Read file
                oStreamReader = New StreamReader(Path.Combine(_sConfigDefaultPath, UNDOLISTFILENAME))
                Do
                    sEachLine = oStreamReader.ReadLine            ' read Each Line in the text file

                    If iLineCount < 1 Then
                        sReturnText = sEachLine
                    End If

                    If sEachLine IsNot Nothing And sEachLine <> "" Then
                        aEachLine(iLineCount) = sEachLine
                        iLineCount += 1
                    End If

                Loop Until sEachLine Is Nothing
                oStreamReader.Close()

                '//Write pack to file
                oStreamWriter = New StreamWriter(Path.Combine(_sConfigDefaultPath, UNDOLISTFILENAME), False)

                If Not (oStreamWriter Is Nothing) Then

                    ' Starting at 1 drops the line being returned; UBound minus one ends the loop
                    ' at index 11.
                    For iLineCount = 1 To UBound(aEachLine) - 1
                        If Not aEachLine(iLineCount) Is Nothing Then
                            oStreamWriter.WriteLine(aEachLine(iLineCount))
                        End If
                    Next
                End If

                oStreamWriter.Close()
            End If

            Return sReturnText
        Catch ex As Exception
            MsgBox("ReWriteUndoList - Error writing undo log" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Write file error")
        Finally
            aEachLine = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Loads global settings from the Jet configuration database in one pass: first the
    ''' header/value pairs joined across the header and value tables, then the current Windows
    ''' user's credentials from the security table, then that user's options from the user table.
    ''' Fields whose header row is absent keep their existing values, because each is assigned only
    ''' when its row is read.
    ''' </summary>
    Friend Sub LoadSystemSetting()

        Dim bFlag As Boolean
        Dim sHeaderValue As String, sValue As String

        ' Initialize Database Connection Object
        Dim oOLEDBConnection As New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _sConfigDBFullpath & "; Persist Security Info=False")

        ' Initialize Command for Querying
        Dim oOLEDBCommand As New JetOleDb.OleDbCommand()
        Dim oOLEDBReader As JetOleDb.OleDbDataReader

        bFlag = False

        Try
            ' Open Database Connection
            oOLEDBConnection.Open()
            oOLEDBCommand.Connection = oOLEDBConnection

            ' Init Command Object
            oOLEDBCommand.CommandText = "SELECT " & sHeaderTable & ".[value] AS cfHeader, " & sValueTable & ".[value] AS cfValue " &
                                        "FROM " & sHeaderTable & " INNER JOIN " & sValueTable & " ON " & sHeaderTable & ".[ID]=" & sValueTable & ".[headerId]"
            oOLEDBReader = oOLEDBCommand.ExecuteReader()

            While oOLEDBReader.Read


                ' Headers are compared in lower case, so a row stored as AlwaysShowFiles matches
                ' the alwaysshowfiles case; unrecognised headers are ignored, and when two rows
                ' share a header the one read last wins.
                sHeaderValue = LCase(oOLEDBReader("cfHeader").ToString())

                Select Case sHeaderValue

                    Case "integrations"
                        sIntegrationType = oOLEDBReader("cfValue").ToString()

                    Case "alwaysshowfiles"
                        sValue = oOLEDBReader("cfValue").ToString()

                        ' Only the text checked, in any letter case, turns the option on; every
                        ' other value, including an empty one, turns it off.
                        If LCase(sValue) = "checked" Then
                            bAlwaysShowFiles = True
                        Else
                            bAlwaysShowFiles = False
                        End If

                    Case "overridenoprompt"
                        sValue = oOLEDBReader("cfValue").ToString()

                        If LCase(sValue) = "checked" Then
                            bOverrideNoPrompt = True
                        Else
                            bOverrideNoPrompt = False
                        End If

                    Case "alwaysshowfamilygroup"
                        sValue = oOLEDBReader("cfValue").ToString()

                        If LCase(sValue) = "checked" Then
                            bAlwaysShowFmilyGroup = True
                        Else
                            bAlwaysShowFmilyGroup = False
                        End If

                    Case "defaultintegrationview"
                        sValue = oOLEDBReader("cfValue").ToString()
                        sDefaultIntegrationView = sValue

                    Case "defaultcloudview"
                        sValue = oOLEDBReader("cfValue").ToString()
                        sDefaultCloudView = sValue

                    Case "portalurl"
                        sValue = oOLEDBReader("cfValue").ToString()
                        _sPortalURL = sValue

                    Case "topdocsurl"
                        sTopdocsURL = oOLEDBReader("cfValue").ToString()

                    Case "dsn"
                        sDsn = oOLEDBReader("cfValue").ToString()
                    Case "dsnlogin"
                        sDsnLogin = oOLEDBReader("cfValue").ToString()
                    Case "dsnpassword"
                        sDsnPassword = oOLEDBReader("cfValue").ToString()

                    Case "tableview"
                        sTableView = oOLEDBReader("cfValue").ToString()

                    Case "clientlist"
                        sDataFields = oOLEDBReader("cfValue").ToString()

                    Case "usecfpath"
                        _useCFPath = (oOLEDBReader("cfValue").ToString())

                    Case "userdatefilter"
                        sDateFilter = oOLEDBReader("cfValue").ToString()

                    Case "fsserver"
                        sFileServerName = oOLEDBReader("cfValue").ToString()

                    Case "fslocation"
                        sFileServerLocation = oOLEDBReader("cfValue").ToString()

                    Case "usescm"
                        ' The raw field is compared with VB's loose conversion, so numeric text
                        ' "1" also matches; any other value leaves iUseSCM as it was.
                        If oOLEDBReader("cfValue") = 1 Then
                            iUseSCM = 1
                        End If

                    Case "scmuri"
                        sSCMUri = oOLEDBReader("cfValue").ToString()
                    Case "scmusername"
                        sSCMUsername = oOLEDBReader("cfValue").ToString()
                    Case "scmpassword"
                        ' Stored passwords are in the &#code; form produced by EncodeText;
                        ' DecodeText turns them back into plain text here and for the SharePoint
                        ' and file site passwords below.
                        sSCMPassword = DecodeText(oOLEDBReader("cfValue").ToString())

                    Case "scmnotification"
                        sSCMNotification = oOLEDBReader("cfValue").ToString()

                        '//Sharepoint
                    Case "usemssp"
                        If oOLEDBReader("cfValue") = 1 Then
                            iUseMSSp = 1
                        Else
                            iUseMSSp = 0
                        End If

                    Case "spuri"
                        sSPSiteUri = oOLEDBReader("cfValue").ToString()

                    Case "spusername"
                        sSPUsername = oOLEDBReader("cfValue").ToString()

                    Case "sppassword"
                        sSPPassword = DecodeText(oOLEDBReader("cfValue").ToString())

                    Case "sprootfolder"
                        sSPFolder = oOLEDBReader("cfValue").ToString()

                    Case "spcustomrootfolder"
                        sSPCustomRootFolder = oOLEDBReader("cfValue").ToString()

                    Case "spcustomrootfoldercheck"
                        ' The text is compared with the number 1 through VB conversion, so "1"
                        ' matches, while non-numeric text throws and ends the load in the outer
                        ' catch.
                        If oOLEDBReader("cfValue").ToString() = 1 Then
                            iUSECustomRootFolder = 1
                        Else
                            iUSECustomRootFolder = 0
                        End If

                    Case "filesiteenable"
                        ' CBool accepts True or False text and numbers, where 0 is False; other
                        ' text throws and ends the load in the outer catch.
                        If CBool(oOLEDBReader("cfValue")) = True Then
                            bUseFileSite = True
                        Else
                            bUseFileSite = False
                        End If

                    Case "filesiteserver"
                        sFileSiteServer = oOLEDBReader("cfValue").ToString()

                    Case "filesitedatabase"
                        sFileSiteDatabase = oOLEDBReader("cfValue").ToString()

                    Case "filesitelogin"
                        sFileSiteLogin = oOLEDBReader("cfValue").ToString()

                    Case "filesitepassword"
                        sFileSitePassword = DecodeText(oOLEDBReader("cfValue").ToString())

                    Case "filesitecustom1"
                        sFileSiteCustom1 = oOLEDBReader("cfValue").ToString()

                    Case "filesitecustom2"
                        sFileSiteCustom2 = oOLEDBReader("cfValue").ToString()

                    Case "filesitecustom3"
                        sFileSiteCustom3 = oOLEDBReader("cfValue").ToString()

                End Select

            End While

            ' The reader must be closed before the same command and connection are reused, since
            ' only one open reader per connection is allowed.
            oOLEDBReader.Close()

            ' Load Security DB

            ' Initialize Command Object
            oOLEDBCommand.CommandText = "SELECT " & sSecTable & ".[SecUser], " & sSecTable & ".[SecPass] FROM " & sSecTable & " WHERE [WinUser]=?"
            ' Jet OLE DB parameters are positional: the ? placeholders are filled in the order
            ' parameters are added, and the @ names are only labels. Clearing first keeps
            ' parameters from an earlier query from shifting that order.
            oOLEDBCommand.Parameters.Clear()
            oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
            oOLEDBReader = oOLEDBCommand.ExecuteReader()

            ' Only the first matching row is used; a user without a row keeps the previous
            ' credential values.
            If oOLEDBReader.Read Then

                _DM_USERNAME = oOLEDBReader("SecUser").ToString()
                _DM_PASSWORD = DecodeText(oOLEDBReader("SecPass").ToString())

            End If

            oOLEDBReader.Close()

            '// JalvoNix object for each User
            Try

                '// Load paper buster type
                oOLEDBCommand.CommandText = "SELECT " & sUserTable & ".[OptionValue] FROM " & sUserTable & " WHERE [WinUser]=? AND " & sUserTable & ".[OptionHeader]='JalvoNix'"
                oOLEDBCommand.Parameters.Clear()
                oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                oOLEDBReader = oOLEDBCommand.ExecuteReader()

                ' A row here sets bFlag so that the block below loads the remaining options; a
                ' user table that exists but has no type row for this user leaves bFlag False and
                ' skips every other per-user option.
                If oOLEDBReader.Read Then
                    _PB_Type = oOLEDBReader("OptionValue").ToString
                    bFlag = True
                End If

                oOLEDBReader.Close()

            Catch ex As Exception
                ' A failing query is taken to mean the user table does not exist yet, so it is
                ' created with its fixed columns and bFlag is set; the follow-up queries below
                ' then run against the empty table and leave the fields unchanged.
                oOLEDBCommand = New JetOleDb.OleDbCommand("CREATE TABLE [" & sUserTable & "] ([ID] COUNTER, [OptionHeader] TEXT(50), [OptionValue] TEXT(255), [WinUser] TEXT(100))", oOLEDBConnection)
                oOLEDBCommand.ExecuteNonQuery()
                bFlag = True
            End Try

            ' The type is read again here even when the first query already found it, giving the
            ' same value.
            If bFlag Then

                '// Load paper buster type
                oOLEDBCommand.CommandText = "SELECT " & sUserTable & ".[OptionValue] FROM " & sUserTable & " WHERE [WinUser]=? AND " & sUserTable & ".[OptionHeader]='JalvoNix'"
                oOLEDBCommand.Parameters.Clear()
                oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                oOLEDBReader = oOLEDBCommand.ExecuteReader()

                If oOLEDBReader.Read Then
                    _PB_Type = oOLEDBReader("OptionValue").ToString
                End If

                oOLEDBReader.Close()

                '// Load paper buster Folder
                oOLEDBCommand.CommandText = "SELECT " & sUserTable & ".[OptionValue] FROM " & sUserTable & " WHERE [WinUser]=? AND " & sUserTable & ".[OptionHeader]='ToBeFolder'"
                oOLEDBCommand.Parameters.Clear()
                oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                oOLEDBReader = oOLEDBCommand.ExecuteReader()

                If oOLEDBReader.Read Then
                    _PB_Folder = oOLEDBReader("OptionValue").ToString
                End If

                oOLEDBReader.Close()

                '// Load paper buster folder path
                oOLEDBCommand.CommandText = "SELECT " & sUserTable & ".[OptionValue] FROM " & sUserTable & " WHERE [WinUser]=? AND " & sUserTable & ".[OptionHeader]='ToBeFolderPath'"
                oOLEDBCommand.Parameters.Clear()
                oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                oOLEDBReader = oOLEDBCommand.ExecuteReader()

                If oOLEDBReader.Read Then
                    _PB_FolderPath = oOLEDBReader("OptionValue").ToString
                End If

                oOLEDBReader.Close()

                '// Load client folder path
                oOLEDBCommand.CommandText = "SELECT " & sUserTable & ".[OptionValue] FROM " & sUserTable & " WHERE [WinUser]=? AND " & sUserTable & ".[OptionHeader]='clientfolder'"
                oOLEDBCommand.Parameters.Clear()
                oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                oOLEDBReader = oOLEDBCommand.ExecuteReader()

                If oOLEDBReader.Read Then
                    _ClientFolderPath = oOLEDBReader("OptionValue").ToString
                End If

                oOLEDBReader.Close()

            End If

        Catch ex As Exception

            ' Any failure stops the remaining steps, so settings after the failing query keep
            ' their previous values.
            MsgBox(ex.Message)

        Finally

            ' Finally runs on every path, so the database file is released even after an error.
            oOLEDBCommand.Dispose()
            oOLEDBConnection.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Inserts or updates one per-user row for the current Windows user. SECURITY stores
    ''' inUserHeader as the user name and inUserVal, passed through EncodeText, as the password.
    ''' SETTINGS looks the row up by inHeader but writes inUserHeader as its header, so a later
    ''' lookup finds the row only when callers pass the same text in both. A missing table is
    ''' created on the spot and the row is then inserted.
    ''' </summary>
    Friend Sub SaveUserOptions(ByVal inUserHeader As String, ByVal inUserVal As String, ByVal inOptionType As OPTIONTYPE, Optional ByVal inHeader As String = "")

        Dim bSecFlag As Boolean,
            bUserFlag As Boolean

        Dim sHeader,
            sValue,
            sUserId,
            sUserName,
            sPass,
            sWinUser As String

        ' Initialize Database Connection Object
        Dim oOLEDBConnection As New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _sConfigDBFullpath & "; Persist Security Info=False")

        ' Initialize Command for Querying
        Dim oOLEDBCommand As New JetOleDb.OleDbCommand()
        Dim oOLEDBReader As JetOleDb.OleDbDataReader = Nothing,
            oOLEDBDataAdapter As JetOleDb.OleDbDataAdapter = Nothing

        Dim oTable As New DataTable

        sHeader = ""
        sValue = ""
        sUserId = ""
        sUserName = ""
        sPass = ""
        sWinUser = ""

        bSecFlag = False
        bUserFlag = False

        Try

            ' Open Database Connection
            oOLEDBConnection.Open()
            oOLEDBCommand.Connection = oOLEDBConnection

            '// based on the grouping, retrieve the records
            Select Case inOptionType

                Case OPTIONTYPE.SECURITY

                    ' Initialize Command Object
                    oOLEDBCommand.CommandText = "SELECT ID, " & sSecTable & ".[SecUser], " & sSecTable & ".[SecPass] FROM " & sSecTable & " WHERE [WinUser]=?"
                    ' The reader from this select must be closed before any insert or update
                    ' reuses the connection.
                    oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))

                    Try

                        oOLEDBReader = oOLEDBCommand.ExecuteReader()

                    Catch ex As Exception
                        If oOLEDBReader IsNot Nothing Then oOLEDBReader.Close()
                        ' Reaching here means the select failed, taken as a missing table; after
                        ' the table is created, bSecFlag routes to the insert branch.
                        oOLEDBCommand = New JetOleDb.OleDbCommand("CREATE TABLE [" & sSecTable & "] ([ID] COUNTER, [SecUser] TEXT(255), [SecPass] TEXT(255), [WinUser] TEXT(255))", oOLEDBConnection)
                        oOLEDBCommand.ExecuteNonQuery()
                        bSecFlag = True
                    End Try

                    If Not bSecFlag Then

                        If oOLEDBReader.Read Then

                            sUserId = oOLEDBReader("ID").ToString()
                            sUserName = oOLEDBReader("SecUser").ToString()
                            sPass = oOLEDBReader("SecPass").ToString()

                        End If

                        oOLEDBReader.Close()

                    End If

                    '// Insert a new record
                    If bSecFlag And sUserId = "" Then

                        ' Initialize Command Object
                        oOLEDBCommand = New JetOleDb.OleDbCommand("INSERT INTO " & sSecTable & " ([SecUser],[SecPass],[WinUser]) VALUES (?,?,?)", oOLEDBConnection)
                        oOLEDBCommand.Parameters.AddWithValue("@SecUser", If(inUserHeader, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@SecPass", EncodeText(inUserVal))
                        oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                        oOLEDBCommand.ExecuteNonQuery()

                        ' Exit Sub inside Try still runs the Finally block, so the command and
                        ' connection are released on every branch.
                        Exit Sub

                    End If

                    '// update existing record
                    If Not bSecFlag And sUserId <> "" Then

                        ' Initialize Command Object
                        oOLEDBCommand = New JetOleDb.OleDbCommand("UPDATE " & sSecTable & " SET [SecUser]=?,[SecPass]=?,[WinUser]=? WHERE ID=?", oOLEDBConnection)
                        oOLEDBCommand.Parameters.AddWithValue("@SecUser", If(inUserHeader, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@SecPass", EncodeText(inUserVal))
                        oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                        ' ID was read as text and is converted back with CInt; the four parameters
                        ' are added in the left-to-right order of the placeholders.
                        oOLEDBCommand.Parameters.AddWithValue("@ID", CInt(sUserId))
                        oOLEDBCommand.ExecuteNonQuery()

                        Exit Sub

                    End If

                    '// insert into the database,bug fix, 23.02.2016
                    If Not bSecFlag And sUserId = "" Then

                        ' Initialize Command Object
                        oOLEDBCommand = New JetOleDb.OleDbCommand("INSERT INTO " & sSecTable & " ([SecUser],[SecPass],[WinUser]) VALUES (?,?,?)", oOLEDBConnection)
                        oOLEDBCommand.Parameters.AddWithValue("@SecUser", If(inUserHeader, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@SecPass", EncodeText(inUserVal))
                        oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                        oOLEDBCommand.ExecuteNonQuery()

                        Exit Sub

                    End If

                Case OPTIONTYPE.SETTINGS

                    ' Initialize Command Object
                    oOLEDBCommand.CommandText = "SELECT ID, " & sUserTable & ".[OptionHeader], " & sUserTable & ".[OptionValue] " &
                                                "FROM " & sUserTable & " WHERE [WinUser]=? AND [OptionHeader]=?"
                    oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                    oOLEDBCommand.Parameters.AddWithValue("@OptionHeader", If(inHeader, ""))
                    Try

                        oOLEDBReader = oOLEDBCommand.ExecuteReader()

                    Catch ex As Exception
                        If oOLEDBReader IsNot Nothing Then oOLEDBReader.Close()
                        oOLEDBCommand = New JetOleDb.OleDbCommand("CREATE TABLE [" & sUserTable & "] ([ID] COUNTER, [OptionHeader] TEXT(50), [OptionValue] TEXT(255), [WinUser] TEXT(100))", oOLEDBConnection)
                        oOLEDBCommand.ExecuteNonQuery()
                        bUserFlag = True
                    End Try

                    If Not bUserFlag Then

                        If oOLEDBReader.Read Then

                            sUserId = oOLEDBReader("ID").ToString()
                            sHeader = oOLEDBReader("OptionHeader").ToString()
                            sValue = oOLEDBReader("OptionValue").ToString()
                            ' bUserFlag carries two meanings: after a successful read it means an
                            ' existing row was found, while after the catch above it means the
                            ' table was just created. sUserId separates the two cases in the
                            ' branches below.
                            bUserFlag = True

                        End If

                        oOLEDBReader.Close()

                    End If

                    ' Three outcomes: the table existed with no matching row (insert), a row was
                    ' found (update by ID), or the table was just created (insert).
                    If Not bUserFlag And sUserId = "" Then
                        ' Initialize Command Object
                        oOLEDBCommand = New JetOleDb.OleDbCommand("INSERT INTO " & sUserTable & " ([OptionHeader],[OptionValue],[WinUser]) VALUES (?,?,?)", oOLEDBConnection)
                        oOLEDBCommand.Parameters.AddWithValue("@OptionHeader", If(inUserHeader, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@OptionValue", If(inUserVal, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                        oOLEDBCommand.ExecuteNonQuery()

                    ElseIf bUserFlag And sUserId <> "" Then
                        ' Initialize Command Object
                        oOLEDBCommand = New JetOleDb.OleDbCommand("UPDATE " & sUserTable & " SET [OptionHeader]=?,[OptionValue]=?,[WinUser]=? WHERE ID=?", oOLEDBConnection)
                        oOLEDBCommand.Parameters.AddWithValue("@OptionHeader", If(inUserHeader, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@OptionValue", If(inUserVal, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@ID", CInt(sUserId))
                        oOLEDBCommand.ExecuteNonQuery()

                    ElseIf bUserFlag And sUserId = "" Then

                        ' Initialize Command Object
                        oOLEDBCommand = New JetOleDb.OleDbCommand("INSERT INTO " & sUserTable & " ([OptionHeader],[OptionValue],[WinUser]) VALUES (?,?,?)", oOLEDBConnection)
                        oOLEDBCommand.Parameters.AddWithValue("@OptionHeader", If(inUserHeader, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@OptionValue", If(inUserVal, ""))
                        oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
                        oOLEDBCommand.ExecuteNonQuery()

                    End If


            End Select


        Catch ex As Exception

            MsgBox(ex.Message)

        Finally

            oOLEDBCommand.Dispose()
            oOLEDBConnection.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Validates a login against the document-management database: the config-path check must pass,
    ''' the connection must open, and the employee id found for the user and password must hold the
    ''' task permission named in the call. When the config-path check returns False the result is
    ''' False; a failed connection or lookup raises an exception to the caller instead.
    ''' </summary>
    Friend Function ValidateDocumentManagerUser(ByVal inUserText As String, ByVal inUserPass As String) As Boolean

        If CheckVALNEVIKConfigPath() Then

            '// check if the connection is ok
            If TestConnection() Then

                '// check if the employee exists in the UI database and has the proper access right
                _DM_AUTHORITYID = GetEmpId(inUserText, inUserPass)

            End If

            '// Check Task permision' from the DM
            Return CheckTaskPermission("#Contact #Check Out", _DM_AUTHORITYID)

        End If

    End Function

    ''' <summary>
    ''' Asks the shell for the small icon of an existing file through SHGetFileInfo and wraps the
    ''' returned handle in an Icon. On failure a message is shown and Nothing is returned.
    ''' </summary>
    Friend Function GetIconFileFromExtentions(ByVal inFullFilePath As String) As Icon

        Dim fi As IconOverlay.SHFILEINFO = New IconOverlay.SHFILEINFO
        Dim hImg As IntPtr
        Dim iconFileInfo As FileInfo
        Dim filedrawing As Drawing.Icon

        Try

            iconFileInfo = New FileInfo(inFullFilePath)

            ' The return value is not the icon; with the ICON flag the handle arrives in the hIcon
            ' field of the structure passed by reference.
            hImg = IconOverlay.SHGetFileInfo(iconFileInfo.FullName, 0, fi, Marshal.SizeOf(fi), IconOverlay.FileInformationFlags.SHGFI_ICON Or IconOverlay.FileInformationFlags.SHGFI_SMALLICON)

            filedrawing = Icon.FromHandle(fi.hIcon)

            Return filedrawing

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            fi = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Like GetIconFileFromExtentions but works from an extension such as .pdf alone: the
    ''' USEFILEATTRIBUTES flag tells the shell not to touch the disk, so no such file needs to
    ''' exist.
    ''' </summary>
    Friend Function GetIconFileFromExtentionsOnly(ByVal inFileExtentions As String) As Icon

        Dim hImg As IntPtr
        Dim filedrawing As Drawing.Icon
        Dim fi As New IconOverlay.SHFILEINFO

        Try

            hImg = IconOverlay.SHGetFileInfo(inFileExtentions, 0, fi, Marshal.SizeOf(fi), IconOverlay.FileInformationFlags.SHGFI_ICON Or IconOverlay.FileInformationFlags.SHGFI_SMALLICON Or IconOverlay.FileInformationFlags.USEFILEATTRIBUTES)

            filedrawing = Icon.FromHandle(fi.hIcon)

            Return filedrawing

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            fi = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the employee holds the named task permission. The DM_pCheckTaskPermission
    ''' procedure is tried first and the first column of its first row is taken; if that yields 0,
    ''' CS_CheckPermission is run through a text batch that captures its return code and selects it.
    ''' Any value above 0 grants permission, and errors are rethrown after the connection is closed.
    ''' </summary>
    Friend Function CheckTaskPermission(ByVal inTaskName As String, ByVal inEmpId As Integer) As Boolean

        Dim iResult As Integer = 0

        Dim MyOleDbConnection As New SqlConnection(_ValnevikAEConnectionString)
        Dim MyOleDbCommand As New SqlCommand
        Dim MyOleDbDataReader As SqlDataReader

        Try

            MyOleDbConnection.Open()
            MyOleDbCommand.Connection = MyOleDbConnection

            '// set call type as stored proc
            MyOleDbCommand.CommandType = CommandType.StoredProcedure
            MyOleDbCommand.CommandText = "DM_pCheckTaskPermission"         'Set stored procedure here
            MyOleDbCommand.Parameters.Clear()                   'Clear previous parameters

            '// set inputs
            MyOleDbCommand.Parameters.AddWithValue("@taskName", inTaskName)
            MyOleDbCommand.Parameters.AddWithValue("@empId", inEmpId)

            '// set output
            MyOleDbCommand.Parameters.AddWithValue("@result", iResult)

            '// execute reader
            MyOleDbDataReader = MyOleDbCommand.ExecuteReader

            If MyOleDbDataReader.Read() Then
                iResult = MyOleDbDataReader.Item(0)
            End If

            MyOleDbDataReader.Close()

            '// if result not found, check using CS_ stored procedure
            If iResult = 0 Then

                MyOleDbCommand.CommandType = CommandType.Text
                ' The procedure is qualified with the connection's own database name; its return
                ' code is captured in @result and selected, so the reader can fetch it as the
                ' first column.
                MyOleDbCommand.CommandText = "DECLARE @result tinyint" & _
                                            " exec @result=" & MyOleDbConnection.Database.ToString & ".dbo.CS_CheckPermission @Task, @EmployeeId " & _
                                            "SELECT @result "        'Set stored procedure here
                MyOleDbCommand.Parameters.Clear()                   'Clear previous parameters

                '// set inputs
                MyOleDbCommand.Parameters.AddWithValue("@Task", inTaskName)
                MyOleDbCommand.Parameters.AddWithValue("@EmployeeId", inEmpId)

                '// execute reader
                MyOleDbDataReader = MyOleDbCommand.ExecuteReader

                If MyOleDbDataReader.Read() Then
                    iResult = MyOleDbDataReader.Item(0)
                End If

                MyOleDbDataReader.Close()

            End If

        Catch ex As Exception

            Throw ex

        Finally

            MyOleDbCommand.Dispose()
            MyOleDbConnection.Close()

        End Try

        If iResult > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns True when the registry names an install folder and the lookup file is found in it. A
    ''' missing registry entry raises an exception with a message for the user instead of returning
    ''' False.
    ''' </summary>
    Friend Function CheckVALNEVIKConfigPath() As Boolean

        Dim sCentralPath As String = ""

        Try

            '// check if the Registry entry exists
            If GetMYOBAEConfiguration() Then
                sCentralPath = GetValnevikAECentralPath()
            Else
                Throw New Exception("VALNEVIK AE configuration path not found, please check if VALNEVIK AE is installed on this machine")
            End If

            If sCentralPath <> "" Then
                Return True
            End If

            Return False

        Catch ex As Exception

            'Shoot exception if the registry can't open
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Picks the folder holding the lookup file: it tries the x86 folder whenever one was read from
    ''' the registry, and tries the x64 folder only when the x86 field is Nothing. A folder is
    ''' accepted only if the lookup file exists in it; otherwise the shared field keeps whatever it
    ''' held before.
    ''' </summary>
    Private Function GetValnevikAECentralPath() As String

        Dim sConfigFilePath As String = ""
        Dim sSearchConfig As String = ""

        Try

            If _sValnevikAECentralConfigx86 IsNot Nothing Then

                sConfigFilePath = CheckDirectory(_sValnevikAECentralConfigx86) & _sValnevikAECentralConfig

                If File.Exists(sConfigFilePath) Then
                    _sValnevikAECentralPath = _sValnevikAECentralConfigx86
                End If

            Else

                If _sValnevikAECentralConfigx64 IsNot Nothing Then

                    sSearchConfig = CheckDirectory(_sValnevikAECentralConfigx64) & _sValnevikAECentralConfig

                    If File.Exists(sSearchConfig) Then
                        _sValnevikAECentralPath = _sValnevikAECentralConfigx64
                    End If

                End If

            End If

        Catch ex As Exception

            ' The -1 status marks the log line as an Error entry before the exception is rethrown.
            writeReport("GetValnevikAECentralPath - Error: " & ex.Message, -1)
            Throw ex

        End Try

        Return _sValnevikAECentralPath

    End Function

    ''' <summary>
    ''' Reads the lookup XML from the central folder and takes a connection string from the
    ''' String_Value attribute of a /Params/ConnectionString node: the first whose lower-cased text
    ''' names the specific database tested first wins, and failing that, the first with a database
    ''' setting plus the password fragment tested second. The choice is cached in the shared
    ''' connection-string field used by CheckTaskPermission, GetEmpId and TestConnection.
    ''' </summary>
    Friend Function GetMYOBAEDataConnectionString() As String

        Dim sXmlNodeText As String = ""
        Dim sConfigFilePath As String = ""
        Dim sNodeText As String = ""

        Try

            ' Resolves the folder on first use; if it is still empty afterwards, the check below
            ' skips loading.
            If _sValnevikAECentralPath = "" Then
                GetValnevikAECentralPath()
            End If

            sConfigFilePath = CheckDirectory(_sValnevikAECentralPath) & _sValnevikAECentralConfig

            If _sValnevikAECentralPath <> "" Then

                _oXMLDocument = New XmlDocument
                _oXMLDocument.Load(sConfigFilePath)
                _oXMLNodeList = _oXMLDocument.SelectNodes("/Params/ConnectionString")

                For Each oNode As XmlNode In _oXMLNodeList
                    ' Each node must have at least one child node, because its first child's text
                    ' is read; a node without one raises an exception that is logged and rethrown.
                    sXmlNodeText = oNode.ChildNodes.Item(0).InnerText
                    ' Lower-casing makes the match case-insensitive, so Database=X matches
                    ' database=x, while the value stored is the original-case attribute.
                    sNodeText = LCase(oNode.Attributes.GetNamedItem("String_Value").Value)

                    '// check if the database is vpmser, this is the connection type database
                    If sNodeText.Contains("database=vpmser") Then
                        _ValnevikAEConnectionString = oNode.Attributes.GetNamedItem("String_Value").Value
                        Exit For
                    ElseIf sNodeText.Contains("database=") And sNodeText.Contains("pwd=YOUR_PASSWORD") Then
                        _ValnevikAEConnectionString = oNode.Attributes.GetNamedItem("String_Value").Value
                        Exit For
                    End If

                Next

            End If

        Catch ex As Exception

            writeReport("GetMYOBAEDataConnectionString - Error: " & ex.Message, -1)
            Throw ex

        End Try

        Return _ValnevikAEConnectionString

    End Function

    ''' <summary>
    ''' Reads install folders and the author id from the registry. The four machine-wide keys are
    ''' tried in order and the first with a DeployFolder value wins. Returns True when either path
    ''' field is non-empty; VB compares Nothing as equal to an empty string, so an unset field
    ''' counts as empty.
    ''' </summary>
    Friend Function GetMYOBAEConfiguration() As Boolean

        Dim sRegistryPath As String = ""
        Dim sEmpId As String = ""
        Dim sUser As String = ""

        Try

            If CheckRegistry(HKEY.HKLM, MYOBAE_HKLM_CENTRAL_KEY, MYOBAE_DEPLOYFOLDER_KEY) Then
                sRegistryPath = ReadRegistry(HKEY.HKLM, MYOBAE_HKLM_CENTRAL_KEY, MYOBAE_DEPLOYFOLDER_KEY)
                _sValnevikAECentralConfigx64 = sRegistryPath
            ElseIf CheckRegistry(HKEY.HKLM, MYOBAE_HKLM_VPM_KEY, MYOBAE_DEPLOYFOLDER_KEY) Then
                sRegistryPath = ReadRegistry(HKEY.HKLM, MYOBAE_HKLM_VPM_KEY, MYOBAE_DEPLOYFOLDER_KEY)
                _sValnevikAECentralConfigx64 = sRegistryPath
            ElseIf CheckRegistry(HKEY.HKLM, MYOBAE_HKLM_WOW_CENTRAL_KEY, MYOBAE_DEPLOYFOLDER_KEY) Then
                sRegistryPath = ReadRegistry(HKEY.HKLM, MYOBAE_HKLM_WOW_CENTRAL_KEY, MYOBAE_DEPLOYFOLDER_KEY)
                _sValnevikAECentralConfigx86 = sRegistryPath
            ElseIf CheckRegistry(HKEY.HKLM, MYOBAE_HKLM_WOW_VPM_KEY, MYOBAE_DEPLOYFOLDER_KEY) Then
                sRegistryPath = ReadRegistry(HKEY.HKLM, MYOBAE_HKLM_WOW_VPM_KEY, MYOBAE_DEPLOYFOLDER_KEY)
                _sValnevikAECentralConfigx86 = sRegistryPath
            End If

            ' An employee id in the current user's key becomes the author id directly; CType
            ' throws on non-numeric text, which is logged and rethrown.
            If CheckRegistry(HKEY.HKCU, MYOBAE_VB_CENTRAL_LOGIN_KEY, MYOBAE_EMPID_KEY) Then
                sEmpId = ReadRegistry(HKEY.HKCU, MYOBAE_VB_CENTRAL_LOGIN_KEY, MYOBAE_EMPID_KEY)
                ' CRITICAL BUG 13.03.2016
                ' When connecting to any DM, the employee id is to be used as author id, otherwise it will not get searched.

                If sEmpId <> "" Then
                    _DM_AUTHORID = CType(sEmpId, Integer)
                End If
            End If

            ' The name lookup runs only when no id was found; its empty password lets GetEmpId
            ' fall through to the token query when the login procedure finds nothing.
            If _DM_AUTHORID = 0 Then
                If CheckRegistry(HKEY.HKCU, MYOBAE_VB_CENTRAL_LOGIN_KEY, MYOBAE_USER_KEY) Then
                    sUser = ReadRegistry(HKEY.HKCU, MYOBAE_VB_CENTRAL_LOGIN_KEY, MYOBAE_USER_KEY)
                    ' CRITICAL BUG 13.03.2016
                    ' When connecting to any DM, the employee id is to be used as author id, otherwise it will not get searched.
                    If sUser <> "" Then
                        ' GetEmpId connects with the lookup.xml connection string, so it is read first.
                        GetMYOBAEDataConnectionString()
                        _DM_AUTHORID = GetEmpId(sUser, "")
                    End If
                End If
            End If

            If _sValnevikAECentralConfigx86 <> "" Then
                Return True
            ElseIf _sValnevikAECentralConfigx64 <> "" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            writeReport("GetMYOBAEConfiguration - Error: " & ex.Message, -1)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the path with a trailing separator added when missing: C:\Data becomes C:\Data\, and
    ''' C:\Data\ is returned unchanged. A path ending in a forward slash still gets a backslash
    ''' appended, and Nothing as input throws.
    ''' </summary>
    Friend Function CheckDirectory(ByVal inpath As String) As String

        Dim sReturnPath As String = ""

        If Not inpath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            sReturnPath = inpath & Path.DirectorySeparatorChar
        Else
            sReturnPath = inpath
        End If

        Return sReturnPath

    End Function

    ''' <summary>
    ''' Returns the employee id for a user, or -1 when none is found. The CTI_Login procedure checks
    ''' the user and password first. When it finds nothing and no password was given, a second query
    ''' searches stored login tokens whose XML Username contains the given text; contains is a
    ''' substring test, so user matches user12, and the first row returned wins.
    ''' </summary>
    Friend Function GetEmpId(ByVal inUsername As String, ByVal inPwd As String) As Integer

        Dim iEmpId As Integer = -1

        '// Create SQL FUNCTION and Connection Object and DATAREADER to capture the version
        Dim sqlConnectionn As New SqlConnection(_ValnevikAEConnectionString)
        Dim oSqlCommand As New SqlClient.SqlCommand
        Dim oSqlDataReader As SqlDataReader

        Dim dsn As String = "<?xml version=""1.0"" encoding=""UTF-8""?>"

        Try

            sqlConnectionn.Open()
            oSqlCommand.Connection = sqlConnectionn

            '// set call type as stored proc
            oSqlCommand.CommandType = CommandType.StoredProcedure
            oSqlCommand.CommandText = "CTI_Login"      'Set stored procedure here
            oSqlCommand.Parameters.Clear()    'Clear previous parameters

            '// set inputs
            oSqlCommand.Parameters.AddWithValue("@UserID", inUsername)
            oSqlCommand.Parameters.AddWithValue("@Password", inPwd)

            '// execute reader
            oSqlDataReader = oSqlCommand.ExecuteReader

            If oSqlDataReader.Read() Then
                iEmpId = oSqlDataReader.Item("EmployeeId")
            End If

            oSqlDataReader.Close()

            If iEmpId = -1 And inPwd = "" Then

                '// if there is no result from the previous method and no password was given, use the
                '// older version of call: the login token of a user known by name only
                oSqlCommand.CommandType = CommandType.Text
                ' The stored data is converted to varchar and prefixed with a UTF-8 declaration
                ' before conversion to xml; sql:variable binds the @UserID command parameter
                ' inside the XQuery, so the user name is never spliced into the SQL text.
                oSqlCommand.CommandText = "SELECT UserProperties.EmployeeId, Convert(xml, '" & dsn & "' +" _
                                        + " CONVERT(varchar(max), xmldata)) AS XMLValue" _
                                        + " FROM UserProperties" _
                                        + " WHERE UserProperties.SecondKey = 'Token'" _
                                        + " AND CONVERT(XML, UserProperties.XMLData).exist('/MyDotCredential/Username/text()[contains(., sql:variable(""@UserID""))]') = 1"
                oSqlCommand.Parameters.Clear()                   'Clear previous parameters

                '// set inputs
                oSqlCommand.Parameters.AddWithValue("@UserID", inUsername)

                '// execute reader
                oSqlDataReader = oSqlCommand.ExecuteReader

                If oSqlDataReader.Read() Then
                    iEmpId = oSqlDataReader.Item("EmployeeId")
                End If

                oSqlDataReader.Close()


            End If

        Catch ex As Exception

            writeReport("GetEmpId - Error: " & ex.Message, -1)
            Throw ex

        Finally

            oSqlCommand.Dispose()
            sqlConnectionn.Close()

        End Try

        Return iEmpId

    End Function

    ''' <summary>
    ''' Returns True once a connection with the shared connection string opens; a failure to open is
    ''' rethrown rather than returned as False, and the connection is closed in every case.
    ''' </summary>
    Friend Function TestConnection() As Boolean

        Dim sqlConnectionn As New SqlConnection(_ValnevikAEConnectionString)

        TestConnection = False

        Try
            sqlConnectionn.Open()

            If sqlConnectionn.State = ConnectionState.Open Then
                TestConnection = True
            End If

        Catch ex As Exception
            Throw ex
        Finally
            sqlConnectionn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Counts the immediate subfolders of the root data folder whose full path contains the marker
    ''' text, matched case-sensitively, and adds that number to the shared count before returning
    ''' it. A missing root folder is absorbed and the unchanged count is returned.
    ''' </summary>
    Friend Function CheckJalvoNixVersion() As Integer

        Dim sDirectory As String
        Dim aDirectory() As String

        Try

            aDirectory = System.IO.Directory.GetDirectories(_sBPSDefaultPath)

            For Each sDirectory In aDirectory

                If sDirectory.Contains("JalvoNix") Then
                    iNumberOfJalvoNix += 1
                End If

            Next

        Catch ex As Exception
        End Try

        Return iNumberOfJalvoNix

    End Function

    ''' <summary>
    ''' Returns True as soon as one immediate subfolder of the root data folder has the marker text
    ''' in its path; a missing or unreadable root returns False.
    ''' </summary>
    Friend Function CheckJalvoNix() As Boolean

        Dim sDirectory As String
        Dim aDirectory() As String

        Try

            aDirectory = System.IO.Directory.GetDirectories(_sBPSDefaultPath)

            For Each sDirectory In aDirectory

                If sDirectory.Contains("JalvoNix") Then
                    Return True
                End If

            Next

        Catch ex As Exception
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Reads one INI value, returning an empty string when the file is missing or the read fails.
    ''' </summary>
    Friend Function GetJalvoNixConfig(ByVal inJalvoNixConfig As String, ByVal inSection As String, ByVal inKey As String) As String

        Dim sReturnText As String = ""

        Try

            If File.Exists(inJalvoNixConfig) Then
                sReturnText = INIRead(inJalvoNixConfig, inSection, inKey, "")
            End If

        Catch ex As Exception

        End Try

        Return sReturnText

    End Function

    ''' <summary>
    ''' Walks a folder tree and adds to the shared folder and document counters instead of returning
    ''' totals; the function value is 0 in every case. Each call counts its own folder once, then
    ''' for each immediate subfolder adds that subfolder's own subfolders and files, recursing only
    ''' into subfolders that have children. Example: root holds A, A holds B, B holds two files;
    ''' root adds 1, A contributes B, and the recursion into A adds 1 plus B's two files, giving 3
    ''' folders and 2 documents.
    ''' </summary>
    Friend Function GetNumberOfCurrentDirectoryCount(ByVal inDirectorypath As String) As Integer

        Dim oDirectoryListing As DirectoryInfo
        Dim iCount As Integer = 0
        Dim sDir As String = ""

        Try

            If Directory.Exists(inDirectorypath) Then
                iNumberOfLoadedFolder += 1
            End If

            For Each sDir In System.IO.Directory.GetDirectories(inDirectorypath)

                'Depending on how many directories you have, this could take a while to complete.
                oDirectoryListing = New IO.DirectoryInfo(sDir)

                'Counting the subfolders and files of the folder.
                iNumberOfLoadedFolder += oDirectoryListing.GetDirectories.Count
                iNumberOfLoadedDoc += oDirectoryListing.GetFiles.Count

                '//get directory 
                If IO.Directory.GetDirectories(sDir).Count > 0 Then
                    GetNumberOfCurrentDirectoryCount(sDir)
                End If

            Next

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Builds a tree node for a folder: the root node shows the full path, IterateThroughDirectory
    ''' adds the subfolders recursively beneath it, and when bAlwaysShowFiles is set the files
    ''' directly in the folder become leaf nodes with icons keyed by extension. Returns Nothing when
    ''' the folder does not exist, or after logging and showing an error.
    ''' </summary>
    Friend Function GetDirectoryListing(ByVal inDirectoryPath As String, Optional ByVal oTreeViewTye As TREEVIEWTYPE = TREEVIEWTYPE.CLOUDFOLDER) As TreeNode

        Dim oDirectoryListing As DirectoryInfo

        Dim oRootNode As TreeNode = Nothing,
            oChildNode As TreeNode,
            iImageIndex As Integer

        Dim oFileTypeNode As TreeNode

        Try

            If IO.Directory.Exists(inDirectoryPath) Then

                '// resetthe length of the file as we store this globally
                iNumberOfLoadedDoc = 0
                iNumberOfLoadedFolder = 0

                '//Create node, call it the name of the directory you chose from the FB.
                oRootNode = New TreeNode(inDirectoryPath)

                If Directory.Exists(inDirectoryPath) Then

                    '// default imge index
                    oRootNode.ImageIndex = oTreeViewTye

                    '// selected image index
                    oRootNode.SelectedImageIndex = oRootNode.ImageIndex

                    If Directory.Exists(inDirectoryPath) Then
                        Call IterateThroughDirectory(inDirectoryPath, oRootNode, oTreeViewTye)
                    End If

                    If bAlwaysShowFiles Then

                        oDirectoryListing = New DirectoryInfo(inDirectoryPath)

                        For Each oFile As FileInfo In oDirectoryListing.GetFiles
                            ' Only files whose attributes are exactly Hidden are left out; a
                            ' hidden file that also carries Archive has a different combined value
                            ' and is shown.
                            If oFile.Attributes <> FileAttributes.Hidden Then

                                ' The image list is keyed by extension, so the first file seen
                                ' with a given extension supplies the icon for every later file
                                ' with that extension.
                                If Not MainForm.ImageList1.Images.ContainsKey(oFile.Extension) Then
                                    MainForm.ImageList1.Images.Add(oFile.Extension, GetIconFileFromExtentions(oFile.FullName))
                                End If

                                iImageIndex = GetImageIndex(oFile.Extension, oTreeViewTye)

                                oChildNode = oRootNode.Nodes.Add(oFile.Name)

                                '//child node

                                oChildNode.ImageIndex = iImageIndex
                                oChildNode.SelectedImageIndex = oChildNode.ImageIndex

                                oChildNode = Nothing

                            End If
                        Next
                    End If


                Else

                    ' Image 2 matches TREEVIEWTYPE.FOLDERGRAY; this branch runs only if the folder
                    ' disappears between the two existence checks above.
                    oRootNode.ImageIndex = 2

                    oRootNode.SelectedImageIndex = oRootNode.ImageIndex

                End If

            End If

            Return oRootNode

        Catch ex As Exception
            writeReport("GetDirectoryListing - Error: " & ex.Message, -1)
            MsgBox("GetDirectoryListing - Error: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Adds one child node per subfolder of inDirectory under inRootNode, named by the folder name,
    ''' then that subfolder's files when bAlwaysShowFiles is set, then recurses into subfolders that
    ''' have their own subfolders. A failure on one subfolder is logged with its path and the loop
    ''' moves on; a failure enumerating inDirectory itself is logged and shown.
    ''' </summary>
    Friend Sub IterateThroughDirectory(ByVal inDirectory As String, ByVal inRootNode As TreeNode, Optional ByVal oTreeViewTye As TREEVIEWTYPE = TREEVIEWTYPE.CLOUDFOLDER)

        Dim sDirectoryName As String,
            sDir As String = "",
            iImageIndex As Integer

        Dim oChildNode As TreeNode = Nothing,
            oFileTypeNode As TreeNode = Nothing

        Dim sNodeName As String = ""
        Dim oChildNodeArray As TreeNode()
        Dim oDirInfo As DirectoryInfo = Nothing
        Dim oDirectoryListing As DirectoryInfo

        Try

            If IO.Directory.Exists(inDirectory) Then

                If Directory.GetDirectories(inDirectory).Count > 0 Then

                    '//get directory 
                    For Each sDir In Directory.GetDirectories(inDirectory)


                        Try


                            If IO.Directory.Exists(sDir) Then

                                oDirInfo = New DirectoryInfo(sDir)
                                sDirectoryName = oDirInfo.Name
                                oChildNode = inRootNode.Nodes.Add(sDirectoryName)
                                ' Same image rule as the root: the enum's numeric value becomes
                                ' the image index.
                                oChildNode.ImageIndex = oTreeViewTye
                                oChildNode.SelectedImageIndex = oChildNode.ImageIndex

                            End If

                        Catch ex As Exception

                            writeReport("IterateThroughDirectory - cannot get directory: " & sDir, -1)

                            '// Do nothing

                        End Try

                        If Not oDirInfo Is Nothing Then
                            If bAlwaysShowFiles Then

                                For Each oFile As FileInfo In oDirInfo.GetFiles
                                    If oFile.Attributes <> FileAttributes.Hidden Then

                                        If Not MainForm.ImageList1.Images.ContainsKey(oFile.Extension) Then
                                            MainForm.ImageList1.Images.Add(oFile.Extension, GetIconFileFromExtentions(oFile.FullName))
                                        End If

                                        iImageIndex = GetImageIndex(oFile.Extension, oTreeViewTye)

                                        oFileTypeNode = oChildNode.Nodes.Add(oFile.Name)

                                        '//child node
                                        oFileTypeNode.ImageIndex = iImageIndex
                                        oFileTypeNode.SelectedImageIndex = oFileTypeNode.ImageIndex

                                        oFileTypeNode = Nothing

                                    End If

                                Next

                            End If
                        End If

                        ' Leaf folders need no recursive call, since their files were already
                        ' added above.
                        If Directory.GetDirectories(sDir).Count > 0 Then
                            '//recursive call
                            Call IterateThroughDirectory(sDir, oChildNode, oTreeViewTye)
                        End If

                        oChildNode = Nothing

                    Next

                End If

            End If

        Catch ex As Exception
            writeReport("IterateThroughDirectory - Error: " & ex.Message, -1)
            MsgBox("IterateThroughDirectory - Error: " & ex.Message)
        End Try

    End Sub

    Friend Function GetImageIndex(ByVal inExt As String, ByVal inTreeViewType As TREEVIEWTYPE) As Integer
        ' IndexOfKey returns -1 when no image has that extension as its key.
        Return MainForm.ImageList1.Images.IndexOfKey(inExt)
    End Function


    ''' <summary>
    ''' Opens an ODBC connection from the data source name, login and password to see whether they
    ''' work, then closes it. A missing DSN or login is reported before any connection attempt; any
    ''' failure is shown in a message box and the function returns False.
    ''' </summary>
    Friend Function TestDSNConnection(ByVal sDSN As String, ByVal sDsnLogin As String, ByVal sDsnPass As String) As Boolean

        Dim oOleDbConnection As Odbc.OdbcConnection

        Try

            If sDSN = "" Then
                Throw New Exception("In order to test the connection, DSN must be provided" & vbNewLine &
                                    "Please selet DSN")
            End If

            If sDsnLogin = "" Then
                Throw New Exception("In order to test the connection, login name must be provided" & vbNewLine &
                                    "Please enter login name")
            End If

            oOleDbConnection = New Odbc.OdbcConnection("DSN=" & sDSN & "; Uid=" & sDsnLogin & "; Pwd=" & sDsnPass)
            oOleDbConnection.Open()

            If oOleDbConnection.State = ConnectionState.Open Then
                Return True
            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "Exception Error")
        Finally
            ' The variable starts as Nothing, so this guard also covers the early throws that
            ' happen before the connection is created.
            If oOleDbConnection IsNot Nothing Then
                If oOleDbConnection.State = ConnectionState.Open Then oOleDbConnection.Close()
                oOleDbConnection.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Encodes text as decimal character references: each character below code 127 becomes &amp;#,
    ''' its code and a semicolon, so Ab becomes &amp;#65;&amp;#98;. Characters with code 127 or
    ''' above are dropped, and Nothing as input returns an empty string. DecodeText reverses the
    ''' encoding.
    ''' </summary>
    Friend Function EncodeText(ByVal inText As String) As String

        Dim iCnt As Integer
        Dim sResult = ""

        Try

            For iCnt = 0 To inText.Length - 1
                If Asc(inText.Chars(iCnt)) < 127 Then

                    sResult += "&#" & Asc(inText.Chars(iCnt)) & ";"

                End If
            Next

        Catch ex As Exception

        End Try

        Return sResult

    End Function

    ''' <summary>
    ''' Reverses EncodeText: the text is split on semicolons, the &amp;# marker is removed from each
    ''' piece and the number is turned back into a character. &amp;#65;&amp;#98; splits into
    ''' &amp;#65, &amp;#98 and an empty piece, giving Ab. Pieces whose number is 0 are skipped, and
    ''' a non-numeric piece throws inside the loop, so only the characters decoded before it are
    ''' returned.
    ''' </summary>
    Private Function DecodeText(ByVal inText As String) As String

        Dim inSplited() As String
        Dim iCnt As Integer
        Dim sResult = ""
        Dim sCharacter As String

        Try

            inSplited = inText.Split(";")

            For iCnt = 0 To UBound(inSplited)
                sCharacter = Replace(inSplited(iCnt), "&#", "")
                If sCharacter <> "" Then
                    If CDbl(sCharacter) <> 0 Then
                        sResult += Chr(CInt(sCharacter))
                    End If
                End If

            Next
        Catch ex As Exception

        End Try

        Return sResult

    End Function

    ''' <summary>
    ''' Opens the shell's properties dialog for a file, or runs whichever verb sVerb names, through
    ''' ShellExecuteEx. The native return value is not checked and exceptions only reach the
    ''' console, so a bad path produces no visible error.
    ''' </summary>
    Friend Sub DisplayFileProperties(ByVal sFileFullPath As String, Optional ByVal sVerb As String = "properties")

        Dim objfileStruct As SHELLEXECUTEINFO

        Try

            objfileStruct = New SHELLEXECUTEINFO()

            ' Setup the structure
            With objfileStruct

                .cbSize = Marshal.SizeOf(objfileStruct)

                ' The path of the file which we are going
                ' to look at.
                .lpFile = sFileFullPath

                ' The ShowCommand show overrides the CmdShow
                ' property of the process start function.
                ' Normally you have to set the CmdShow property
                ' to ShowNormal to display the window
                '
                ' If the ShowCommand is SW_NORMAL which is a normal
                ' show window as in your CmdShow property, then it
                ' will still execute the file, but not show the
                ' window.
                .nShow = SW_SHOW
                '
                'elimminated the extensions for executables thay are not starting if the object parameter is set to true
                'reference is MS Q313475
                'http://support.microsoft.com/kb/313475
                .fMask = SEE_MASK_INVOKEIDLIST

                ' Setting the lpVerb to the verb of the item that we
                ' want to execute through the Shell
                .lpVerb = sVerb

            End With


            ' Call the ShellExecuteEx function.
            ShellExecute(objfileStruct)

        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Places a one-item file-drop list on the clipboard so the file can be pasted as a file in
    ''' Explorer. Returns True on success; on an exception the message goes to the console and the
    ''' result stays False. The Windows Forms clipboard needs the calling thread to be in a
    ''' single-threaded apartment.
    ''' </summary>
    Friend Function CopyFileToClipboard(ByVal sFileFullPath As String) As Boolean

        Dim sarrFile(0) As String
        Dim dtoObject As New DataObject

        Try

            sarrFile(0) = sFileFullPath

            dtoObject.SetData(DataFormats.FileDrop, sarrFile)
            Clipboard.SetDataObject(dtoObject)

            CopyFileToClipboard = True
        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Looks for clipboard data stored under a format named by the file's extension, such as .pdf,
    ''' cast to IDataObject. Returns True when nothing is stored under that format; when the stored
    ''' data is not an IDataObject the cast throws, the catch absorbs it, and the result is False.
    ''' </summary>
    Friend Function CheckIfClipboardIsEmpty(ByVal oFileInfo As FileInfo) As Boolean

        Dim dataListDataObject As IDataObject = Nothing

        Try


            If Clipboard.GetDataObject() IsNot Nothing Then
                dataListDataObject = DirectCast(Clipboard.GetData(oFileInfo.Extension), IDataObject)
            End If

            If dataListDataObject Is Nothing Then
                Return True
            Else
                If dataListDataObject IsNot Nothing Then
                    Return False
                End If
            End If

        Catch ex As Exception
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Pads a byte array up to the next multiple of 8 and always adds between 1 and 8 bytes: 13
    ''' bytes gives 13 mod 8 = 5, so 3 pad bytes and 16 in all, while 16 bytes gets a full extra
    ''' block of 8. The input is cloned, so the caller's array is left unchanged. Scheme 1 fills
    ''' each pad byte with the count, 4 fills zeros, 3 writes zeros with a final byte from
    ''' CryptoSysAPI.Cnv.ToHex of the count, 2 and 5 also take their values from that converter, and
    ''' other schemes keep the zeros from ReDim. On error Nothing is returned.
    ''' </summary>
    Friend Function PadByte(ByVal inData As Byte(), ByVal inPadScheme As Integer) As Byte()

        'Const PERIOD from python code= 128,
        Dim iPeriod As Byte = 128

        'Const padding amount & byte values starts at 0,
        Dim iPadAmount As Integer = 0

        'Const SPACE from python code= 32,
        Dim iSpace As Byte = 32

        Dim iCount As Integer

        Dim b As Byte
        Dim bPadByte() As Byte = Nothing

        Try

            b = 8 - (inData.Length Mod 8)
            bPadByte = inData.Clone()

            '//adding allocation for padding
            ReDim Preserve bPadByte(bPadByte.Length + b - 1)

            ' The loop covers only the newly added slots at the end of the array.
            For iCount = bPadByte.Length - b To bPadByte.Length - 1

                Select Case inPadScheme
                    Case 1
                        bPadByte(iCount) = b
                    Case 2
                        If iPadAmount = 0 Then
                            bPadByte(iCount) = CryptoSysAPI.Cnv.ToHex(iPeriod)
                            iPadAmount += 1
                        Else
                            bPadByte(iCount) = 0
                        End If

                    Case 3
                        If iCount = bPadByte.Length - 1 Then
                            bPadByte(iCount) = CryptoSysAPI.Cnv.ToHex(b)
                        Else
                            bPadByte(iCount) = 0
                        End If

                    Case 4
                        bPadByte(iCount) = 0
                    Case 5
                        bPadByte(iCount) = CryptoSysAPI.Cnv.ToHex(iSpace)
                    Case Else
                        'do nothing here
                End Select

            Next


        Catch ex As Exception

        End Try

        Return bPadByte

    End Function

    ''' <summary>
    ''' Reports whether any network connection is available, via My.Computer.Network.IsAvailable; it
    ''' does not prove that a particular server can be reached. Exceptions are rethrown.
    ''' </summary>
    Friend Function CheckNetworkConnection() As Boolean

        Try

            If My.Computer.Network.IsAvailable Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Ensures a trailing slash: text ending in a forward slash or a backslash is returned
    ''' unchanged, otherwise a forward slash is appended, so C:\Logs becomes C:\Logs/. Nothing as
    ''' input yields a single slash, because VB treats Nothing as an empty string here.
    ''' </summary>
    Friend Function CheckBackSlash(ByVal inText As String) As String

        Try

            If Right(inText, 1) = "/" Or Right(inText, 1) = "\" Then
                Return inText
            Else
                Return inText & "/"
            End If

        Catch ex As Exception
        End Try

        Return inText

    End Function

    ''' <summary>
    ''' Inserts or updates the current Windows user's UserDateFilter row in the user table, using a
    ''' SELECT 1 probe to choose between update and insert. The parameter named sDateFilter hides
    ''' the module field of the same name, so that field is not changed here.
    ''' </summary>
    Friend Sub SaveDateFilterUserOptions(ByVal sDateFilter As String)

        Dim bUserFlag As Boolean

        '// Initialize Database Connection Object
        Dim oOLEDBConnection As New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _sConfigDBFullpath & "; Persist Security Info=False")

        '// Initialize Command for Querying
        Dim oOLEDBCommand As New JetOleDb.OleDbCommand()
        Dim oOLEDBReader As JetOleDb.OleDbDataReader = Nothing

        bUserFlag = False

        Try
            '// Open Database Connection
            oOLEDBConnection.Open()
            oOLEDBCommand.Connection = oOLEDBConnection

            '// based on the grouping, retrieve the records
            oOLEDBCommand.CommandText = "SELECT 1 FROM " & sUserTable & " WHERE OptionHeader ='UserDateFilter' AND WinUser=?"
            oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
            oOLEDBReader = oOLEDBCommand.ExecuteReader()

            If oOLEDBReader.Read Then
                bUserFlag = True
            End If
            oOLEDBReader.Close()

            ' Cleared so that the probe's single parameter does not stay in front of the two added
            ' next; with positional placeholders the value must come first and the user second, as
            ' in the SQL.
            oOLEDBCommand.Parameters.Clear()

            '// update existing record
            If bUserFlag Then

                oOLEDBCommand.CommandText = "UPDATE " & sUserTable & " SET OptionValue=? WHERE OptionHeader ='UserDateFilter' AND WinUser=?"
                oOLEDBCommand.Parameters.AddWithValue("@OptionValue", If(sDateFilter, ""))
                oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))

            ElseIf Not bUserFlag Then
                oOLEDBCommand.CommandText = "INSERT INTO " & sUserTable & " (OptionHeader, OptionValue, WinUser)VALUES ('UserDateFilter', ?, ?)"
                oOLEDBCommand.Parameters.AddWithValue("@OptionValue", If(sDateFilter, ""))
                oOLEDBCommand.Parameters.AddWithValue("@WinUser", If(sWindowsUserName, ""))
            End If

            ' ExecuteNonQuery returns the number of rows affected, so the console note appears
            ' after both the update and the insert.
            If oOLEDBCommand.ExecuteNonQuery <> -1 Then
                System.Console.WriteLine("Save sucessfull")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            oOLEDBCommand.Dispose()
            oOLEDBConnection.Close()
        End Try

    End Sub

    Friend Function GetWebSiteUrl(ByVal siteUrl As String) As String
        Dim result As String = String.Empty

        If String.IsNullOrEmpty(siteUrl) Then
            Return result
        End If

        If (siteUrl.Substring(0, 4).ToLower <> "http") Then
            Return "http://" & siteUrl
        End If

        Return siteUrl
    End Function

    ''' <summary>
    ''' Adds an allow or deny rule for one account to a folder's access control list and writes the
    ''' list back, keeping the existing rules. The three-argument FileSystemAccessRule constructor
    ''' sets no inheritance flags, so the rule covers the folder itself and not the files or
    ''' subfolders inside it. Failures go to the console only.
    ''' </summary>
    Friend Sub AddDirectorySecurity(ByVal inFullFilepath As String, ByVal inAccount As String, ByVal inSystemRight As System.Security.AccessControl.FileSystemRights, ByVal inAccessControl As AccessControlType)

        '// Create a new DirectoryInfo object.
        Try

            Dim dInfo As New DirectoryInfo(inFullFilepath)

            '// Get a DirectorySecurity object that represents the 
            '// current security settings.
            Dim dSecurity As DirectorySecurity = dInfo.GetAccessControl()

            '// Add the FileSystemAccessRule to the security settings.
            dSecurity.AddAccessRule(New FileSystemAccessRule(inAccount,
                                                            inSystemRight, inAccessControl))

            '// Set the new access settings.
            dInfo.SetAccessControl(dSecurity)

        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as AddDirectorySecurity for a single file; failures likewise reach only the
    ''' console.
    ''' </summary>
    Friend Sub AddFileSecurity(ByVal inFullFilepath As String, ByVal inAccount As String, ByVal inSystemRight As System.Security.AccessControl.FileSystemRights, ByVal inAccessControl As AccessControlType)

        Try

            '// Create a new FileInfo object
            Dim fInfo As New FileInfo(inFullFilepath)

            '// Get a FileSecurity object that represents the 
            '// current security settings.
            Dim FileSecurity As FileSecurity = fInfo.GetAccessControl()

            '// Add the FileSystemAccessRule to the security settings.
            FileSecurity.AddAccessRule(New FileSystemAccessRule(inAccount,
                                                            inSystemRight, inAccessControl))

            '// Set the new access settings.
            fInfo.SetAccessControl(FileSecurity)

        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
        Finally

        End Try

    End Sub

    Friend Function OOConvertToURL(ByVal inPath As String) As String

        Dim sReturnPath As String = ""
        Dim aAppObject() As String

        If Not inPath.Contains("file://") Then
            sReturnPath = "file://" & inPath
        Else
            sReturnPath = inPath
        End If

        Return sReturnPath

    End Function

    ''' <summary>
    ''' Returns the name attribute of the webspace whose id attribute equals inWebspaceId, compared
    ''' as text, or an empty string when nothing matches. Each webspace element must carry both
    ''' attributes; a missing attribute or a missing file is logged and rethrown.
    ''' </summary>
    Friend Function GetWebSpaceName(ByVal inWebspaceId As String) As String

        Dim sWebSpaceFile As String = ""
        Dim sFolder As String = ""
        Dim sNodeLabel As String

        Try

            sWebSpaceFile = CheckDirectory(_sConfigDefaultPath) & SCMWEBSPACEFILENAME

            If Not File.Exists(sWebSpaceFile) Then
                Throw New Exception("Web space file not exists")
            End If

            _oXMLDocument = New XmlDocument
            _oXMLDocument.Load(sWebSpaceFile)
            _oXMLNodeList = _oXMLDocument.SelectNodes("/webspaces/webspace")

            For Each oXMLNode As XmlNode In _oXMLNodeList

                sFolder = oXMLNode.Attributes.GetNamedItem("name").Value
                sNodeLabel = oXMLNode.Attributes.GetNamedItem("id").Value

                If sNodeLabel = inWebspaceId Then
                    Return sFolder
                End If

            Next

        Catch ex As Exception

            writeReport("CheckWebspace - Error: " & ex.Message, -1)
            Throw ex

        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Returns True when a webspace named exactly inWebspace exists, compared case-sensitively;
    ''' with inPossibleSearch set it then accepts any name containing inWebspace, so Client 7
    ''' matches Client 75. Each comparison is written to the audit log, and each write reopens the
    ''' log file, so a long list adds many lines per call.
    ''' </summary>
    Friend Function CheckWebspace(ByVal inWebspace As String, Optional ByVal inPossibleSearch As Boolean = False) As Boolean

        Dim sWebSpaceFile As String = ""
        Dim sFolder As String = ""

        Try

            writeReport("Checking webspace for paramater " & inWebspace, TREEVIEWTYPE.CLOUDFOLDER)

            '// sync web spaces and compare
            writeReport("Get webspaces ...", TREEVIEWTYPE.CLOUDFOLDER)
            sWebSpaceFile = CheckDirectory(_sConfigDefaultPath) & SCMWEBSPACEFILENAME

            writeReport("Webspaces located at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)

            If Not File.Exists(sWebSpaceFile) Then
                writeReport("Cannot locate Webspaces at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)
                Throw New Exception("Web space file not exists")
            End If

            writeReport("Optimising webspaces at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)
            _oXMLDocument = New XmlDocument
            _oXMLDocument.Load(sWebSpaceFile)
            _oXMLNodeList = _oXMLDocument.SelectNodes("/webspaces/webspace")

            writeReport("Searching exact match for webspaces " & inWebspace & " at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)

            For Each oXMLNode As XmlNode In _oXMLNodeList
                sFolder = oXMLNode.Attributes.GetNamedItem("name").Value

                writeReport("Founding a match for " & inWebspace & " against " & sFolder, TREEVIEWTYPE.CLOUDFOLDER)

                If sFolder.Equals(inWebspace) Then
                    writeReport("Founding a exact match for " & inWebspace & " against " & sFolder & " ... match", TREEVIEWTYPE.CLOUDFOLDER)
                    Return True
                End If

                writeReport("Founding a exact match for " & inWebspace & " against " & sFolder & " ... not match", TREEVIEWTYPE.CLOUDFOLDER)
            Next

            If inPossibleSearch Then

                '// check if search percentage is available,i.e. exact search failed
                writeReport("Searching possible match for webspaces " & inWebspace & " at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)

                For Each oXMLNode As XmlNode In _oXMLNodeList

                    sFolder = oXMLNode.Attributes.GetNamedItem("name").Value

                    If sFolder.Contains(inWebspace) Then
                        writeReport("Founding a possible match for " & inWebspace & " against " & sFolder & " ... match", TREEVIEWTYPE.CLOUDFOLDER)
                        Return True
                    End If

                    writeReport("Founding a possible match for " & inWebspace & " against " & sFolder & " ... not match", TREEVIEWTYPE.CLOUDFOLDER)
                Next

            End If
        Catch ex As Exception

            writeReport("CheckWebspace - Error: " & ex.Message, -1)
            Throw ex

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Substring-only form of CheckWebspace: returns True for the first name containing inWebspace,
    ''' compared case-sensitively, and logs every comparison.
    ''' </summary>
    Friend Function CheckPossibleMatchWebspace(ByVal inWebspace As String) As Boolean

        Dim sWebSpaceFile As String = ""
        Dim sFolder As String = ""

        Try

            writeReport("Checking webspace for paramater " & inWebspace, TREEVIEWTYPE.CLOUDFOLDER)

            '// sync web spaces and compare
            writeReport("Get webspaces ...", TREEVIEWTYPE.CLOUDFOLDER)
            sWebSpaceFile = CheckDirectory(_sConfigDefaultPath) & SCMWEBSPACEFILENAME

            writeReport("Webspaces located at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)

            If Not File.Exists(sWebSpaceFile) Then
                writeReport("Cannot locate Webspaces at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)
                Throw New Exception("Web space file not exists")
            End If

            writeReport("Optimising webspaces at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)
            _oXMLDocument = New XmlDocument
            _oXMLDocument.Load(sWebSpaceFile)
            _oXMLNodeList = _oXMLDocument.SelectNodes("/webspaces/webspace")

            '// check if search percentage is available,i.e. exact search failed
            writeReport("Searching possible match for webspaces " & inWebspace & " at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)

            For Each oXMLNode As XmlNode In _oXMLNodeList

                sFolder = oXMLNode.Attributes.GetNamedItem("name").Value

                If sFolder.Contains(inWebspace) Then
                    writeReport("Finding a possible match for " & inWebspace & " against " & sFolder & " ... match", TREEVIEWTYPE.CLOUDFOLDER)
                    Return True
                End If

                writeReport("Finding a possible match for " & inWebspace & " against " & sFolder & " ... not match", TREEVIEWTYPE.CLOUDFOLDER)
            Next

        Catch ex As Exception

            writeReport("CheckPossibleMatchWebspace - Error: " & ex.Message, -1)
            Throw ex

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Returns True only when both strings are equal, using String.Equals, which compares ordinally
    ''' and case-sensitively.
    ''' </summary>
    Private Function SearchExactWord(ByVal inText As String, ByVal inComPareText As String) As Boolean

        If inText.Equals(inComPareText) Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns True only when both strings are equal; it performs the same ordinal, case-sensitive
    ''' equality test as SearchExactWord.
    ''' </summary>
    Private Function SearchContainsWord(ByVal inText As String, ByVal inComPareText As String) As Boolean

        If inText.Equals(inComPareText) Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Same search as CheckWebspace but returns the matching webspace element, or Nothing. The
    ''' substring pass runs only when inPossibleSearch is set and the exact pass found nothing.
    ''' </summary>
    Friend Function GetSecureClientManagerWebSpaceNode(ByVal inSearchWebspace As String, Optional ByVal inPossibleSearch As Boolean = False) As XmlNode

        Dim sWebSpaceFile As String = ""
        Dim sFolder As String = ""
        Dim xmlAppSpace As XmlNode = Nothing

        Try

            sWebSpaceFile = CheckDirectory(_sConfigDefaultPath) & SCMWEBSPACEFILENAME

            If Not File.Exists(sWebSpaceFile) Then
                Throw New Exception("Web space file not exists")
            End If

            _oXMLDocument = New XmlDocument
            _oXMLDocument.Load(sWebSpaceFile)
            _oXMLNodeList = _oXMLDocument.SelectNodes("/webspaces/webspace")

            writeReport("Searching a exact match for " & inSearchWebspace & " against folder " & sFolder, TREEVIEWTYPE.CLOUDFOLDER)

            For Each oXMLNode As XmlNode In _oXMLNodeList

                sFolder = oXMLNode.Attributes.GetNamedItem("name").Value

                If sFolder.Equals(inSearchWebspace) Then
                    writeReport("Searching a exact match for " & inSearchWebspace & " against folder " & sFolder & " ... match", TREEVIEWTYPE.CLOUDFOLDER)
                    xmlAppSpace = oXMLNode
                    Exit For
                End If

                writeReport("Searching a exact match for " & inSearchWebspace & " against folder " & sFolder & " ... not match", TREEVIEWTYPE.CLOUDFOLDER)
            Next


            If inPossibleSearch AndAlso xmlAppSpace Is Nothing Then

                '// check if search percentage is available,i.e. exact search failed
                writeReport("Searching a possible match for webspaces " & inSearchWebspace & " at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)

                For Each oXMLNode As XmlNode In _oXMLNodeList

                    sFolder = oXMLNode.Attributes.GetNamedItem("name").Value

                    If sFolder.Contains(inSearchWebspace) Then
                        writeReport("Searching a possible match for " & inSearchWebspace & " against folder " & sFolder & " ... match", TREEVIEWTYPE.CLOUDFOLDER)
                        xmlAppSpace = oXMLNode
                        Exit For
                    End If

                    writeReport("Searching a possible match for " & inSearchWebspace & " against folder " & sFolder & " ... not match", TREEVIEWTYPE.CLOUDFOLDER)
                Next

            End If

        Catch ex As Exception

            writeReport("GetSecureClientManagerWebSpaceNode - Error: " & ex.Message, -1)
            Throw ex

        End Try

        Return xmlAppSpace

    End Function

    ''' <summary>
    ''' Returns the first webspace element whose name contains inSearchWebspace, compared
    ''' case-sensitively, or Nothing.
    ''' </summary>
    Friend Function GetPossibleMatchSecureClientManagerWebSpaceNode(ByVal inSearchWebspace As String) As XmlNode

        Dim sWebSpaceFile As String = ""
        Dim sFolder As String = ""
        Dim xmlAppSpace As XmlNode = Nothing

        Try

            sWebSpaceFile = CheckDirectory(_sConfigDefaultPath) & SCMWEBSPACEFILENAME

            If Not File.Exists(sWebSpaceFile) Then
                Throw New Exception("Web space file not exists")
            End If

            _oXMLDocument = New XmlDocument
            _oXMLDocument.Load(sWebSpaceFile)
            _oXMLNodeList = _oXMLDocument.SelectNodes("/webspaces/webspace")

            writeReport("Searching possible match for webspaces " & inSearchWebspace & " at ..." & sWebSpaceFile, TREEVIEWTYPE.CLOUDFOLDER)

            For Each oXMLNode As XmlNode In _oXMLNodeList

                sFolder = oXMLNode.Attributes.GetNamedItem("name").Value

                If sFolder.Contains(inSearchWebspace) Then
                    writeReport("Finding a possible match for " & inSearchWebspace & " against folder " & sFolder & " ... match", TREEVIEWTYPE.CLOUDFOLDER)
                    xmlAppSpace = oXMLNode
                    Exit For
                End If

                writeReport("Finding a possible match for " & inSearchWebspace & " against folder " & sFolder & " ... not match", TREEVIEWTYPE.CLOUDFOLDER)
            Next


        Catch ex As Exception

            writeReport("GetPossibleMatchSecureClientManagerWebSpaceNode - Error: " & ex.Message, -1)
            Throw ex

        End Try

        Return xmlAppSpace

    End Function

    ''' <summary>
    ''' Builds a tree for one webspace: the root shows the webspace name with slashes removed and
    ''' carries its id in Tag. Each grandchild element of the webspace becomes a node; a name
    ''' without a slash goes straight under the root, while a slashed name such as A/B is walked one
    ''' segment at a time. When the webspace is not found, a bare node named after the request with
    ''' Tag 0 is returned.
    ''' </summary>
    Friend Function PopulateWebSpaceFolder(ByVal inStrWebspace As String) As TreeNode

        Dim oWebSpace As TreeNode, sWebSpaceFile As String = "", sFolder As String = "", oXmlAppspace As XmlNode = Nothing
        Dim oXMLCategory As XmlNode

        oWebSpace = Nothing

        Try

            sWebSpaceFile = CheckDirectory(_sConfigDefaultPath) & SCMWEBSPACEFILENAME

            If Not File.Exists(sWebSpaceFile) Then
                Throw New Exception("Web space file not exists")
            End If

            _oXMLDocument = New XmlDocument
            _oXMLDocument.Load(sWebSpaceFile)
            _oXMLNodeList = _oXMLDocument.SelectNodes("/webspaces/webspace")

            For Each oXMLNode In _oXMLNodeList
                sFolder = oXMLNode.Attributes.GetNamedItem("name").Value
                If sFolder.Equals(inStrWebspace) Then
                    oXmlAppspace = oXMLNode
                    Exit For
                End If
            Next

            If oXmlAppspace IsNot Nothing Then

                oWebSpace = New TreeNode(oXmlAppspace.Attributes.GetNamedItem("name").Value.Replace("/", ""))
                oWebSpace.Tag = oXmlAppspace.Attributes.GetNamedItem("id").Value

                If oXmlAppspace.HasChildNodes Then

                    For Each oXMLNode In oXmlAppspace.ChildNodes

                        If oXMLNode.HasChildNodes = True Then

                            For Each oXMLSubNode In oXMLNode.ChildNodes()

                                Dim oSubNodeTreeNode As TreeNode = Nothing, oSubSubNodeTreeNode As TreeNode = Nothing
                                ' RemoveEmptyEntries drops empty pieces, so leading or trailing
                                ' slashes are not segments; a name such as /A/ is treated as the
                                ' single segment A.
                                Dim strpath As String() = oXMLSubNode.Attributes.GetNamedItem("name").Value.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)

                                If strpath.Length > 1 Then
                                    ' Failures while placing one slashed entry are absorbed so
                                    ' that the remaining entries are still added.
                                    Try

                                        Dim oKid As TreeNode = Nothing, foundkids() As TreeNode = Nothing, kid As TreeNode = Nothing

                                        For i = 0 To strpath.Length - 1
                                            kid = Nothing
                                            If oSubSubNodeTreeNode Is Nothing Then
                                                ' Nodes.Find matches the Name key rather than the
                                                ' text and searches all descendants, which is why
                                                ' every node added here sets Name as well as Text.
                                                foundkids = oWebSpace.Nodes.Find(strpath(i), True)
                                            ElseIf oSubSubNodeTreeNode IsNot Nothing Then
                                                foundkids = oSubSubNodeTreeNode.Nodes.Find(strpath(i), True)
                                            End If

                                            For Each kid In foundkids
                                                If kid Is Nothing Then Exit For
                                                ' A match moves the cursor to that node, so the next
                                                ' segment is looked up beneath it.
                                                If kid.Text = strpath(i) Then
                                                    oSubSubNodeTreeNode = kid
                                                    Array.Clear(foundkids, 0, foundkids.Length)
                                                    Exit For
                                                End If
                                            Next

                                            ' Example: if an earlier entry created node A, then
                                            ' for A/B the first segment finds A and adds nothing,
                                            ' and the second finds no B under A, so B is added
                                            ' there with this entry's id. A parent segment is
                                            ' therefore found only when its own entry appears
                                            ' earlier in the file.
                                            If oSubSubNodeTreeNode Is Nothing Then
                                                oSubSubNodeTreeNode = oWebSpace.Nodes.Add(oXMLSubNode.attributes.GetNamedItem("name").value.replace("/", ""))
                                                oSubSubNodeTreeNode.Name = oXMLSubNode.attributes.GetNamedItem("name").value.replace("/", "")
                                                oSubSubNodeTreeNode.Tag = oXMLSubNode.attributes.GetNamedItem("id").value
                                            ElseIf oSubSubNodeTreeNode.Text <> strpath(i) Then
                                                oSubNodeTreeNode = oSubSubNodeTreeNode.Nodes.Add(strpath(i))
                                                oSubNodeTreeNode.Name = strpath(i)
                                                oSubNodeTreeNode.Tag = oXMLSubNode.attributes.GetNamedItem("id").value
                                            ElseIf oSubSubNodeTreeNode.Text = strpath(i) Then
                                                Dim alreadyfound As TreeNode() = oSubSubNodeTreeNode.Nodes.Find(strpath(i), True)
                                                If alreadyfound.Length = 0 AndAlso kid Is Nothing Then
                                                    oSubNodeTreeNode = oSubSubNodeTreeNode.Nodes.Add(strpath(i))
                                                    oSubNodeTreeNode.Name = strpath(i)
                                                    oSubNodeTreeNode.Tag = oXMLSubNode.attributes.GetNamedItem("id").value
                                                End If
                                            End If
                                        Next
                                    Catch ex As Exception

                                    End Try
                                Else
                                    ' Single-segment names go directly under the root with Name
                                    ' set, so later slashed entries can find them as parents.
                                    oSubNodeTreeNode = oWebSpace.Nodes.Add(oXMLSubNode.attributes.GetNamedItem("name").value.replace("/", ""))
                                    oSubNodeTreeNode.Name = oXMLSubNode.attributes.GetNamedItem("name").value.replace("/", "")
                                    oSubNodeTreeNode.Tag = oXMLSubNode.attributes.GetNamedItem("id").value
                                End If

                            Next

                        End If

                    Next

                End If

            Else
                ' Tag 0 marks a webspace that was not in the file.
                oWebSpace = New TreeNode(inStrWebspace)
                oWebSpace.Tag = "0"
            End If

        Catch ex As Exception

            writeReport("GetSecureClientManagerWebSpaceNode - Error: " & ex.Message, -1)
            Throw ex

        End Try

        Return oWebSpace

    End Function

    ''' <summary>
    ''' Refreshes the webspace list through the SCM client, creating the client on first use from
    ''' the normalised URI and the stored credentials. Returns False after showing any error, True
    ''' otherwise.
    ''' </summary>
    Friend Function GetNewWebSpaceListing() As Boolean

        '// new web space code
        Try

            If oScmMelrilix Is Nothing Then
                oScmMelrilix = New SCMCCHClass(GetWebSiteUrl(sSCMUri), sSCMUsername, sSCMPassword)
            End If

            If Not oScmMelrilix Is Nothing Then
                oScmMelrilix.RetrieveWebSpaces()
            End If

        Catch ex As Exception

            MsgBox(ex.Message)
            Return False

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns file names for one webspace category as obName, a dot and the lower-cased FileLabel,
    ''' so Report and PDF give Report.pdf, sorted by FileDescription descending. Rows come from the
    ''' file table of the service's DataSet, filtered again by SecureAreaID and CategoryID. On
    ''' failure a message is shown and Nothing is returned.
    ''' </summary>
    Friend Function GetWebspaceFiles(ByVal inWebspaceId As Integer, ByVal inCategoryId As Integer) As ArrayList

        Dim aFiles As ArrayList = Nothing
        Dim dsFiles As DataSet = Nothing
        Dim dtFile As DataTable
        Dim drFile() As DataRow
        Dim drFileInstance As DataRow
        Dim sFile As String

        Try

            aFiles = New ArrayList
            dsFiles = New DataSet

            If oScmMelrilix Is Nothing Then
                oScmMelrilix = New SCMCCHClass(GetWebSiteUrl(sSCMUri), sSCMUsername, sSCMPassword)
            End If

            writeReport(String.Format("Retriving Web Space files for SecureAreaID = {0} and CategoryID = {1}", inWebspaceId.ToString, inCategoryId.ToString), TREEVIEWTYPE.CLOUDFOLDER)

            Try
                ' If this call throws, dsFiles stays the empty DataSet created above; its file
                ' table is missing, so the Select below ends in the outer catch and the result is
                ' Nothing rather than an empty list.
                dsFiles = oScmMelrilix.GetWebSpaceFiles(inWebspaceId, inCategoryId)

            Catch ex As Exception
                writeReport("GetWebSpaceFiles - Error: " & ex.Message, -1)
            End Try

            If Not dsFiles Is Nothing Then

                dtFile = dsFiles.Tables("file")

                ' Both ids are integers formatted into the filter expression, so no quoting is
                ' needed.
                drFile = dtFile.Select(String.Format("SecureAreaID = {0} and CategoryID = {1}", inWebspaceId.ToString, inCategoryId.ToString),
                                       "FileDescription DESC")

                If IsNothing(drFile) Then
                    Return Nothing
                End If

                For Each drFileInstance In drFile

                    '// force web space file to be lowercase
                    aFiles.Add(drFileInstance.Item("obName") & "." & LCase(drFileInstance.Item("FileLabel")))

                    Console.WriteLine(drFileInstance.Item("obName") & "." & LCase(drFileInstance.Item("FileLabel")))

                Next

            End If

            Return aFiles

        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Connects the shared SharePoint object after confirming that a network is available; returns
    ''' True only when ConnectToSharepoint succeeds. Failure reasons go to the console and
    ''' exceptions to a message box.
    ''' </summary>
    Friend Function LoginToSharepoint(ByVal inURi As String, ByVal inUser As String, ByVal inpassword As String) As Boolean

        Try

            '// Get connection object, only if it's nothing
            If _oSharepoint Is Nothing Then
                _oSharepoint = New SharepointClass
            End If

            '// Ping internet and connect to sharepoint
            If CheckNetworkConnection() Then

                If _oSharepoint.ConnectToSharepoint(inURi, inUser, inpassword) Then
                    Console.WriteLine("Connect successfully to sharepoint")
                    Return True
                Else
                    Console.WriteLine("Not connected to sharepoint - please check your internet connection and/or your sharepoint connection details")
                End If

            Else
                Console.WriteLine("Not connected to internet, please check your internet connection")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Returns True when a folder in the collection has exactly the given name, compared
    ''' case-sensitively; an empty name returns False. With the SharePoint client object model the
    ''' collection must already be loaded and its query executed before enumeration, or enumerating
    ''' it throws; exceptions are rethrown.
    ''' </summary>
    Friend Function CheckFolderExist(ByVal inSPFolder As Microsoft.SharePoint.Client.FolderCollection, ByVal inFolderToCheck As String) As Boolean

        Try

            If inSPFolder.Count < 0 Then
                Return False
            End If

            If inFolderToCheck = "" Then
                Return False
            End If

            For Each oItem As Microsoft.SharePoint.Client.Folder In inSPFolder
                If oItem.Name.Equals(inFolderToCheck) Then
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Module
