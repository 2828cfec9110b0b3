Namespace AppSoap
''' <summary>
''' The licence objects the library shares. Each thing has one home here; its other names point at it.
''' </summary>
Friend Module Cls
    Friend Property Host As ELLERAService.bpssupport
    Friend Property LicenceObject As ClientDetailsClass
    Friend Property PrivateClass As PrivateClass

    ''' <summary>
    ''' True only once the licence dialog has activated the product.
    ''' </summary>
    Friend ReadOnly Property isValidated As Boolean
        Get
            Return g_bIsActivated
        End Get
    End Property

    Friend Function checkIsConnectedToInternet() As String
        Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable().ToString
    End Function

    ''' <summary>
    ''' The licence server's answer to the connection check of the main or the backup host.
    ''' </summary>
    Friend Function GetClientDetails(ByVal backup As Boolean) As String
        Return Host.CheckConection(CInt(If(backup, A.HostKind.BackupHost, A.HostKind.MainHost)).ToString).ToString
    End Function

    Friend Function RemoveRegistration() As String
        Return New PrivateClass().RemoveRegistration()
    End Function
End Module

Friend Module myFiledata
    Friend Property LICENCE As ClientDetailsClass
        Get
            Return Cls.LicenceObject
        End Get
        Set(ByVal value As ClientDetailsClass)
            Cls.LicenceObject = value
        End Set
    End Property
    Friend LICENCEWIN As LicenceDialog
    Friend DIALOGRESULT As DialogResult = DialogResult.None
    Friend LICENCEDATE As String = ""
    Friend LICENCETYPE As String = ""
    Friend LICENCHASHCODE As String = ""
    Friend LICENCEKEYNO As String = ""
    ''' <summary>
    ''' The folder CloudFiler keeps its products' files in (its _sBPSDefaultPath).
    ''' </summary>
    Friend ACTIVEDIRECTORY As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "MELRILIX")
End Module

Friend Module LicenceGlobals
    ''' <summary>
    ''' The code's hidden string table. Its text is not part of this source, so reading a key
    ''' throws, and the callers handle that as the error it is.
    ''' </summary>
    Friend ReadOnly MSGERROR As New Dictionary(Of Integer, String)

    Friend g_bIsActivated As Boolean = False
    Friend g_bIsLicensed As Boolean = False

    Friend ReadOnly Property g_LicenceProfile As ClientDetailsClass
        Get
            Return Cls.LicenceObject
        End Get
    End Property
    Friend ReadOnly Property g_Lic As ELLERAService.bpssupport
        Get
            Return Cls.Host
        End Get
    End Property
    Friend ReadOnly Property g_LicenceDialog As LicenceDialog
        Get
            Return myFiledata.LICENCEWIN
        End Get
    End Property
    Friend Property g_ActivationResult As DialogResult
        Get
            Return myFiledata.DIALOGRESULT
        End Get
        Set(ByVal value As DialogResult)
            myFiledata.DIALOGRESULT = value
        End Set
    End Property

    ''' <summary>
    ''' The licence number sent to the server, joined from the key parts as CloudFiler joins them.
    ''' </summary>
    Friend ReadOnly Property g_ClientServerDB As String
        Get
            With g_LicenceProfile
                Return .LICENCEPARTONE & "-" & .LICENCEPARTTWO & "-" & .LICENCEPARTTHREE
            End With
        End Get
    End Property

    Friend Function ValidateEml(ByVal sEmail As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(sEmail, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function
End Module

''' <summary>
''' Trials come from the licence server only: a trial exists when the server has issued one.
''' </summary>
Friend Module GetTrialAssist
    Private sTrialCode As String = ""

    ''' <summary>
    ''' "ISTRIAL" when the server holds a trial subscription for the registrant, else "NONE".
    ''' </summary>
    Friend Function cfgDecode() As String
        With g_LicenceProfile
            If g_Lic.CheckSubscription(.PRODUCTNAME, .REGISTRANTNAME, .REGISTRANTEMAIL) > 0 Then Return "ISTRIAL"
        End With
        Return "NONE"
    End Function

    ''' <summary>
    ''' The trial code the server issued, or "" when it issued none. With create the server is
    ''' first asked to issue one.
    ''' </summary>
    Friend Function TrialValidate(ByVal create As Boolean) As String
        sTrialCode = ""
        With g_LicenceProfile
            If create Then g_Lic.FillExtra(.PRODUCTNAME, .REGISTRANTNAME, .REGISTRANTEMAIL, g_ClientServerDB)
            If g_Lic.CheckClient(.PRODUCTNAME, .REGISTRANTNAME, .REGISTRANTEMAIL) Then
                sTrialCode = g_Lic.FindExtra(.PRODUCTNAME, .REGISTRANTNAME, .REGISTRANTEMAIL)
            End If
        End With
        Return sTrialCode
    End Function

    ''' <summary>
    ''' The trial code the server issued. Until it issues one this is a new unknowable value at
    ''' every read, never empty, so no entry matches it.
    ''' </summary>
    Friend ReadOnly Property sColString As String
        Get
            If sTrialCode <> "" Then Return sTrialCode
            Return Guid.NewGuid().ToString("N")
        End Get
    End Property
End Module
End Namespace
