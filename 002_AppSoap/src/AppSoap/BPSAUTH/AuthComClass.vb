' Exposes the bpssupport client held in Cls.Host to COM callers, letting them set proxy options
' and call its licence, registration and statistics methods. The product-name constructor creates
' the host client and a ClientDetailsClass licence object on Cls; the parameterless constructor
' leaves Cls as it already is. The write-only properties only store values in private fields.
' ConnectByProxy applies them to Cls.Host and then checks the connection to the validation server.
' Most methods in the host region pass their arguments straight to Cls.Host, while the private
' region delegates connection and registration checks to Cls.
Option Strict Off
Option Explicit On
Imports System.net
Imports System.Text
Imports System.Web.Services.Protocols
Imports AppSoap.ELLERAService
Imports System.reflection
Imports System.Runtime.InteropServices


Namespace AppSoap.BPSAUTH
''' <summary>
''' The three GUIDs give the class, interface and events identities that COM clients register
''' against. They repeat ClassId, InterfaceId and EventsId below, so any change must be made in both
''' places or existing registrations stop resolving.
''' </summary>
<ComClass("2ee4970e-6bfa-468a-a285-dd1f59ca9e42", "5726dde6-654e-4e5e-89b9-0325b3075bad", "5b69f37d-d91d-4133-8e15-2eab087a149d")> _
Public Class AuthComClass
Implements AuthInterface

    Public Const ClassId As String = "2ee4970e-6bfa-468a-a285-dd1f59ca9e42" 'This is the Class id for the CLASS interface
    Public Const InterfaceId As String = "5726dde6-654e-4e5e-89b9-0325b3075bad" 'This is the Interface id - but why would you want the GUID for an INTERFACE?
    Public Const EventsId As String = "5b69f37d-d91d-4133-8e15-2eab087a149d" 'This is the Event id - GUIDs for an EVENT interface make more sense.
#Region "Public Property"
    ''' <summary>
    ''' Being write-only, the value cannot be read back; ConnectByProxy passes it to CheckConnection
    ''' as the server to test.
    ''' </summary>
    Public WriteOnly Property VALIDATIONSERVER() As String
        Set(ByVal Value As String)
            strValidationServer1 = Value
        End Set
    End Property
    Public WriteOnly Property HTTPWSDL() As String
        Set(ByVal Value As String)
            strWSDL = Value
        End Set
    End Property

    ''' <summary>
    ''' Gate for ConnectByProxy: while False, that method touches nothing on the host and returns
    ''' connb as it stands.
    ''' </summary>
    Private blnUseProxy As Boolean = False
    Private strWSDL As String = ""
    ''' <summary>
    ''' ConnectByProxy uses this address only when the host client has no proxy of its own; GetProxy
    ''' overwrites it and the next three fields when it is given a full set of arguments.
    ''' </summary>
    Private strProxyServerAddress As String = ""
    Private intProxyServerPort As Integer = 0
    Private strProxyUsername As String = ""
    Private strProxyPassword As String = ""
    ''' <summary>
    ''' Holds the host client's proxy as read at the start of ConnectByProxy; if that read throws,
    ''' it keeps whatever an earlier call stored.
    ''' </summary>
    Private objProxy As IWebProxy = Nothing
    Private objHostEntry As IPHostEntry
    ''' <summary>
    ''' Result of the last connection check made by ConnectByProxy, returned again by later calls
    ''' while proxy use is off.
    ''' </summary>
    Private connb As Boolean
    ''' <summary>
    ''' Starts from the configured bpssupport setting, so CheckConnection has a target even if
    ''' VALIDATIONSERVER is never set.
    ''' </summary>
    Private strValidationServer1 As String = My.Settings.AppSoap_ELLERAService_bpssupport

    Public WriteOnly Property PROXYSERVER() As String
        Set(ByVal Value As String)
            strProxyServerAddress = Value
        End Set
    End Property
    Public WriteOnly Property PROXYPORT() As Integer
        Set(ByVal Value As Integer)
            intProxyServerPort = Value
        End Set
    End Property
    Public WriteOnly Property PROXYUSERNAME() As String
        Set(ByVal Value As String)
            strProxyUsername = Value
        End Set
    End Property
    Public WriteOnly Property PROXYPASSWORD() As String
        Set(ByVal Value As String)
            strProxyPassword = Value
        End Set
    End Property
    Public WriteOnly Property USEPROXYSERVER() As Boolean
        Set(ByVal Value As Boolean)
            blnUseProxy = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the licence object created by the product-name constructor or assigned through
    ''' SETLICENCEOBJECT.
    ''' </summary>
    Public ReadOnly Property GETLICCENCEOBJECT() As ClientDetailsClass
        Get
            Return Cls.LicenceObject
        End Get
    End Property
    ''' <summary>
    ''' Once set, SaveRegistration calls this object's RemoveRegistration instead of the one on Cls.
    ''' </summary>
    Public WriteOnly Property SETPRIVATECLASS() As PrivateClass
        Set(ByVal Value As PrivateClass)
            Cls.PrivateClass = Value
        End Set
    End Property
    Public WriteOnly Property SETLICENCEOBJECT() As ClientDetailsClass
        Set(ByVal Value As ClientDetailsClass)
            Cls.LicenceObject = Value
        End Set
    End Property

    Public ReadOnly Property PRODUCTVALIDATED() As Boolean
        Get
            Return Cls.isValidated
        End Get
    End Property


    'This property returns the Url of the Host object
    Public ReadOnly Property GETHOSTURL() As String
        Get
            ' Gives the same value as GetURL and likewise reads Cls.Host, so the host client has
            ' to exist first.
            Return Cls.Host.Url
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Creates no host or licence object; the forwarding methods then work with whatever host Cls
    ''' already holds.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal inProductName As String)
        InitializeHost(inProductName)
    End Sub

    '[Sub InitializeHost() Initializes a Proxy Class]
    '//--------------------------------------------------------------------------------------
    '//	Procedure: InitializeHost
    '//	Purpose:  Initializes a Proxy Class
    '//  Input: given parameters
    '//  Output: initialize Host object
    '//--------------------------------------------------------------------------------------
    Private Sub InitializeHost(ByVal inProductName As String)
        Try
            ' In VB, Nothing also compares equal to an empty string, so a missing name takes this
            ' path too. The exception goes to the message box below, and neither Cls.Host nor the
            ' licence object is replaced.
            If inProductName = "" Then
                Throw New Exception("MESSAGE_72")
            End If
            ' A new host client replaces any earlier one, which drops proxy settings that a
            ' previous ConnectByProxy applied to it.
            Cls.Host = New bpssupport
            Cls.LicenceObject = New ClientDetailsClass
            Cls.LicenceObject.PRODUCTNAME = inProductName
        Catch eax As Exception
            ' Errors are shown to the user rather than thrown, so the constructor still finishes
            ' when setup fails.
            Dim intX As MsgBoxResult = MsgBox("MESSAGE_189" & eax.Message)
            Exit Sub
        End Try
    End Sub

    '[Function ConnectByProxy() Returns Boolean]
    '//--------------------------------------------------------------------------------------
    '//	Procedure: ConnectByProxy
    '//	Purpose:  Connects through a proxy server
    '//  Input: none
    '//  Output: Boolean  (True/False)
    '//--------------------------------------------------------------------------------------
    Public Function ConnectByProxy() As Boolean Implements AuthInterface.ConnectByProxy
        Try
            If blnUseProxy Then
                Try
                    ' Reading the current proxy may throw; the empty catch ignores that and leaves
                    ' objProxy unchanged.
                    objProxy = Cls.Host.Proxy
                Catch expr As Exception
                End Try
                Cls.Host.UseDefaultCredentials = True
                ' With an existing proxy, the address it chooses for the host Url is turned into a
                ' new WebProxy. For example, a proxy that routes that Url through a proxy host on
                ' port 8080 makes that host and port the proxy used from now on.
                If objProxy IsNot Nothing Then
                    Cls.Host.Proxy = New WebProxy(objProxy.GetProxy(New Uri(Cls.Host.Url)).ToString())
                Else
                    ' Otherwise the stored address is used with bypass-on-local set to True, so
                    ' requests to local addresses skip the proxy.
                    Cls.Host.Proxy = New WebProxy(strProxyServerAddress, True)
                End If
                ' Whichever branch ran, the proxy authenticates with the current user's default
                ' network credentials.
                Cls.Host.Proxy.Credentials = CredentialCache.DefaultCredentials
                ' PreAuthenticate sends credentials with the first request instead of waiting for
                ' a challenge, and the encoding fixes request bodies to UTF-8.
                Cls.Host.PreAuthenticate = True
                Cls.Host.RequestEncoding = New UTF8Encoding()
                ' The check runs through the proxy just configured. A False result is turned into
                ' an exception, so it ends in the message box below.
                connb = CheckConnection(strValidationServer1)
                If Not connb Then Throw New Exception("MESSAGE_240")
            End If
            ' With proxy use off, this returns connb unchanged: False unless an earlier proxied
            ' check succeeded.
            Return connb

        Catch eax As Exception
            ' Any failure, including a failed connection check, shows a message and falls through
            ' to return False.
            Dim intX As MsgBoxResult = MsgBox("MESSAGE_544" & eax.Message)
        End Try
        Return False

    End Function

    '[Function GetProxy() Returns Object]
    '//--------------------------------------------------------------------------------------
    '//	Procedure: GetProxy
    '//	Purpose:  Defines a proxy server to connect through
    '//  Input: the defined parameters
    '//  Output: WebProxy object
    '//--------------------------------------------------------------------------------------
    Public Function GetProxy(Optional ByVal inURL As String = "", Optional ByVal inPort As Integer = 0, Optional ByVal inUsername As String = "", Optional ByVal inPassword As String = "") As Object Implements AuthInterface.GetProxy
        Dim success As Boolean = False
        Dim proxy As System.Net.IWebProxy = Nothing
        Try
            ' All four arguments must be non-empty and non-zero. Supplying only some of them, for
            ' example a URL and port without a username, takes the default-proxy branch instead.
            If inURL <> "" And inPort <> 0 And inUsername <> "" And inPassword <> "" Then
                'Public supplied proxy credentials path
                'setting public supplied properties
                strProxyServerAddress = inURL
                ' The stored arguments replace the property values; the address then also serves
                ' as ConnectByProxy's fallback.
                intProxyServerPort = inPort
                strProxyUsername = inUsername
                strProxyPassword = inPassword
                Try
                    ' The returned proxy uses the given host and port with default credentials. It
                    ' is handed back to the caller and not attached to Cls.Host.
                    proxy = New System.Net.WebProxy(strProxyServerAddress, intProxyServerPort)
                    proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                    Return proxy
                Catch ex As Exception
                    Throw ex
                End Try
            Else 'Local stored proxy credentials path
                Try
                    ' Reads the system default proxy; a failure is shown in a message box, and the
                    ' method then falls through to return Nothing.
                    proxy = Net.WebProxy.GetDefaultProxy
                    If proxy IsNot Nothing Then
                        Return proxy
                    End If
                Catch expr As Exception
                    Dim intX As MsgBoxResult = MsgBox(expr.Message)
                End Try
            End If
        Catch exe As Exception
            Throw exe
        End Try
        Return Nothing
    End Function

#Region "Host Method Interface"
    ''' <summary>
    ''' These methods pass their arguments in declared order to the matching Cls.Host member and
    ''' return its result. Exceptions from the host call are not caught here, so they reach the
    ''' caller.
    ''' </summary>
    Public Function CheckClient(ByVal inAppName As String, _
    ByVal inRegName As String, ByVal inRegEmail As String) As Boolean Implements AuthInterface.CheckClient

        Return Cls.Host.CheckClient(inAppName, inRegName, inRegEmail)

    End Function
    Function CheckConnection(ByVal inToServer As String) As Boolean Implements AuthInterface.CheckConnection
        ' The host member is spelled CheckConection; ConnectByProxy calls this method with the
        ' validation server address.
        Return Cls.Host.CheckConection(inToServer)
    End Function


    Function CheckFeature(ByVal inAppName As String, _
    ByVal inRegName As String, ByVal inRegEmail As String, _
    ByVal inLicenceNumber As String) As String Implements AuthInterface.CheckFeature

        Return Cls.Host.CheckFeature(inAppName, inRegName, inRegEmail, inLicenceNumber)

    End Function


    Function CheckSubscription(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String) As Integer Implements _
                                                    AuthInterface.CheckSubscription

        Return Cls.Host.CheckSubscription(inAppName, inRegName, inRegEmail)

    End Function
    Function CheckVersion(ByVal inAppName As String) As Boolean Implements AuthInterface.CheckVersion

        Return Cls.Host.CheckVersion(inAppName)

    End Function
    Function ClientIsTerminal(ByVal appName As String, _
    ByVal regname As String, ByVal regemail As String, _
    ByVal licnumber As String, ByVal lastuser As String) As Object Implements AuthInterface.ClientIsTerminal

        Return Cls.Host.ClientIsTerminal(appName, regname, regemail, licnumber, lastuser)

    End Function

    Function ClientNumberOfDocTypes(ByVal appName As String, ByVal regname As String, ByVal regemail As String, ByVal licnumber As String, ByVal lastuser As String) As Object Implements AuthInterface.ClientNumberOfDocTypes

        Return Cls.Host.ClientNumberOfDocTypes(appName, regname, regemail, licnumber, lastuser)

    End Function
    Function ClientNumberOfLicence(ByVal inAppName As String, _
    ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, _
    ByVal inLastUser As String) As Integer Implements _
    AuthInterface.ClientNumberOfLicence

        Return Cls.Host.ClientNumberOfLicence(inAppName, inRegName, inRegEmail, inLicNumber, inLastUser)

    End Function
    Function DeactivateUserLicence(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String, ByVal inUniqueId As String) As String Implements AuthInterface.DeactivateUserLicence

    End Function

    ''' <summary>
    ''' The fifteen values are passed by position, so their order here must follow the host method's
    ''' parameter order.
    ''' </summary>
    Function ExportStats(ByVal inMachine As String, _
    ByVal inUser As String, ByVal inDocType As String, _
    ByVal inFiled As Integer, ByVal inUnfiled As Integer, _
    ByVal inDays As Integer, ByVal inLastUpdated As String, _
    ByVal inTotalContact As Integer, ByVal inTodayFiled As Integer, _
    ByVal inTodayUnfiled As Integer, ByVal inCompany As String, _
    ByVal inProduct As String, ByVal inVersion As String, _
    ByVal inInstallDate As String, ByVal inSpeedPerDoc As String) As Boolean Implements _
    AuthInterface.ExportStats
        Return Cls.Host.ExportStats(inMachine, inUser, inDocType, inFiled, inUnfiled, inDays, inLastUpdated, inTotalContact, inTodayFiled, inTodayUnfiled, inCompany, inProduct, inVersion, inInstallDate, inSpeedPerDoc)

    End Function
    Function PBCheckClient(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicenceNumber As String) As Boolean Implements AuthInterface.PBCheckClient

        Return Cls.Host.PBCheckClient(inAppName, inRegName, inRegEmail, inLicenceNumber)

    End Function
    Function PubRec(ByVal inUname As String, ByVal inUpwd As String, ByVal inAppName As String, ByVal inRegName As String, _
    ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inNOL As String, _
    ByVal inNumOfDocType As String, _
    ByVal inIsTerminal As String, _
    ByVal inType As String, ByVal inVersion As String) As String Implements AuthInterface.PubRec

        Return Cls.Host.PubRec(inUname, inUpwd, inAppName, inRegName, inRegEmail, inLicNumber, inNOL, inNumOfDocType, inIsTerminal, inType, inVersion)

    End Function
    Function ValidatePBSLA(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String, ByVal inUniqueId As String) As String Implements _
    AuthInterface.ValidatePBSLA

        Return Cls.Host.ValidatePBSLA(inAppName, inRegName, inRegEmail, inLicNumber, inLastUser, inUniqueId)

    End Function
    Function ValidateSLA(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String) As String Implements AuthInterface.ValidateSLA

        Return Cls.Host.ValidateSLA(inAppName, inRegName, inRegEmail, inLicNumber, inLastUser)

    End Function
    Function SuspendRec(ByVal uname As String, ByVal upw As String, ByVal uniqueid As String) As Object Implements AuthInterface.SuspendRec

        Return Cls.Host.SuspendRec(uname, upw, uniqueid)

    End Function
#End Region

#Region "Private Method Interface"
    ''' <summary>
    ''' Implemented privately, so these members are reachable only through AuthInterface or COM, not
    ''' through an AuthComClass reference. Any exception is rethrown to that caller.
    ''' </summary>
    Private Function CheckInternetConnection() As String Implements AuthInterface.CheckInternetConnection
        Try
            Return Cls.checkIsConnectedToInternet
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Function CheckHostConnection() As String Implements AuthInterface.CheckHostConnection
        Try
            ' The False flag is the only difference from CheckBackupHostConnection, which passes
            ' True.
            Return Cls.GetClientDetails(False)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Function CheckBackupHostConnection() As String Implements AuthInterface.CheckBackupHostConnection
        Try
            Return Cls.GetClientDetails(True)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function SaveRegistration() As String Implements AuthInterface.SaveRegistration
        ' A PrivateClass set through SETPRIVATECLASS takes precedence; otherwise the
        ' RemoveRegistration on Cls runs and its result is returned.
        If Cls.PrivateClass IsNot Nothing Then
            Return Cls.PrivateClass.RemoveRegistration   'Remove the registration number
        End If
        Return Cls.RemoveRegistration
    End Function
    Function GetURL() As String Implements AuthInterface.GetUrl
        ' Reads the Url from Cls.Host, so a host must have been created first, as the product-name
        ' constructor does.
        Return Cls.Host.Url
    End Function

#End Region

End Class
End Namespace
