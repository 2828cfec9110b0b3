' Declares a dispatch-only COM interface whose members cover client and licence checks,
' subscription and version queries, statistics export, registration records, main and backup host
' connectivity, and proxy settings. COM clients bind late, by member name or by the DispId fixed
' on each member. The Guid, the dispatch ids and the parameter order therefore form the contract
' those callers depend on.
Imports System.Runtime.InteropServices

Namespace AppSoap.BPSAUTH
    ''' <summary>
    ''' The Guid identifies this interface to COM, so changing it gives clients registered against
    ''' the old value a different interface.
    ''' </summary>
    <Guid("DE1F7193-0F11-49d1-A1A2-AB350828B333"), _
     InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
    Public Interface AuthInterface
        <DispId(1)> Function CheckClient(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String) As Boolean
        <DispId(2)> Function CheckConnection(ByVal inToServer As String) As Boolean
        <DispId(3)> Function CheckFeature(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicenceNumber As String) As String
        <DispId(4)> Function CheckSubscription(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String) As Integer
        <DispId(5)> Function CheckVersion(ByVal inAppName As String) As Boolean
        <DispId(6)> Function ClientNumberOfLicence(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String) As Integer
        <DispId(7)> Function DeactivateUserLicence(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String, ByVal inUniqueId As String) As String
        ''' <summary>
        ''' Fifteen arguments pass by position through IDispatch, so reordering or inserting
        ''' parameters shifts values for existing late-bound callers.
        ''' </summary>
        <DispId(8)> Function ExportStats(ByVal inMachine As String, ByVal inUser As String, ByVal inDocType As String, ByVal inFiled As Integer, ByVal inUnfiled As Integer, ByVal inDays As Integer, ByVal inLastUpdated As String, ByVal inTotalContact As Integer, ByVal inTodayFiled As Integer, ByVal inTodayUnfiled As Integer, ByVal inCompany As String, ByVal inProduct As String, ByVal inVersion As String, ByVal inInstallDate As String, ByVal inSpeedPerDoc As String) As Boolean
        <DispId(9)> Function PBCheckClient(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicenceNumber As String) As Boolean
        <DispId(10)> Function PubRec(ByVal inUname As String, ByVal inUpwd As String, ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inNOL As String, ByVal inNumOfDocType As String, ByVal inIsTerminal As String, ByVal inType As String, ByVal inVersion As String) As String
        <DispId(11)> Function ValidatePBSLA(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String, ByVal inUniqueId As String) As String
        <DispId(12)> Function ValidateSLA(ByVal inAppName As String, ByVal inRegName As String, ByVal inRegEmail As String, ByVal inLicNumber As String, ByVal inLastUser As String) As String
        ''' <summary>
        ''' This and the two host checks below return String, unlike CheckConnection, which returns
        ''' Boolean for a named server.
        ''' </summary>
        <DispId(13)> Function CheckInternetConnection() As String
        <DispId(14)> Function CheckHostConnection() As String
        <DispId(15)> Function ConnectByProxy() As Boolean
        <DispId(16)> Function CheckBackupHostConnection() As String
        ''' <summary>
        ''' Declared As Object, the result crosses COM as a VARIANT whose actual type is whatever
        ''' the implementation returns; the next two members behave the same way.
        ''' </summary>
        <DispId(17)> Function ClientIsTerminal(ByVal appName As String, ByVal regname As String, ByVal regemail As String, ByVal licnumber As String, ByVal lastuser As String) As Object
        <DispId(18)> Function ClientNumberOfDocTypes(ByVal appName As String, ByVal regname As String, ByVal regemail As String, ByVal licnumber As String, ByVal lastuser As String) As Object
        <DispId(19)> Function SuspendRec(ByVal uname As String, ByVal upw As String, ByVal uniqueid As String) As Object
        <DispId(20)> Function SaveRegistration() As String
        <DispId(21)> Function GetUrl() As String
        ''' <summary>
        ''' Dispatch id 28 is set explicitly, since ids need not be contiguous. Callers may omit
        ''' trailing arguments, which then default to an empty string or a zero port.
        ''' </summary>
        <DispId(28)> Function GetProxy(Optional ByVal inURL As String = "", Optional ByVal inPort As Integer = 0, Optional ByVal inUsername As String = "", Optional ByVal inPassword As String = "") As Object
    End Interface
End Namespace
