' Partial form class holding the Windows Forms disposal hook, the constructor and the fields the
' admin form relies on: configuration folder and file names, database table names, integration
' switches and connection settings, and registry key constants. The constructor only builds the
' designer controls, and no field is read or written in the code shown here.
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports System.Text.Encoding
Imports SCMLib
Imports Microsoft.IdentityModel.Protocols
Imports System.Security.Permissions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs when disposing the
        ' component container throws.
        Try
            ' When disposing is False (the finalizer path), only the base class is disposed and
            ' the component container is left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Builds the folder from the machine-wide application data folder, a fixed subfolder, and the
    ''' trimmed product name up to its first capital "V". For example, "Cloud Filer Admin V2" gives
    ''' "Cloud Filer Admin". A name with no "V" is used whole, and a name starting with "V" gives an
    ''' empty last segment.
    ''' </summary>
    Private sConfigPath As String = _
                                System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\MELRILIX\" & _
                                Microsoft.VisualBasic.Trim(Split(My.Application.Info.ProductName, "V")(0))
    Private sConfigFile As String = "config.ini"
    Private sControlFile As String = "control.xml"
    Private sSysString As String = "" 'system settings here
    Private bValueChange As Boolean = False
    Private bLaunchFromApplication As Boolean = False
    Private sStartupType As String = ""
    Private _sValnevikAECentralPath As String = ""
    Private _ValnevikAEConnectionString As String = ""
    Private _sValnevikAECentralConfigx64 As String
    Private _sValnevikAECentralConfigx86 As String
    Private _sValnevikAECentralConfig As String = "lookup.xml"
    Friend _DM_AUTHORITYID As String
    Private _sConfigDBFullpath As String
    ''' <summary>
    ''' Table names are kept in fields rather than written as literals at each use.
    ''' </summary>
    Private headerTable As String = "sysHeader"
    Private valueTable As String = "sysValue"
    Private secTable As String = "syssec"
    Private sUserTable As String = "usertb"
    Private sDataConnection As String = "sysconn"
    Private bSysSetLoaded As Boolean = False
    Private sWindowsUserName As String
    Private sToolTipMessage As String = "" 'holds latest message to be displayed as tooltip
    Private bDropDownStatus As Boolean = True
    Private iUseCFPath As Integer = 0
    Private iUseSCM As Integer = 0
    Private iUseSP As Integer = 0
    Private iUseSPCustomFolder As Integer = 0
    ''' <summary>
    ''' The default ODBC type is SQL ODBC until something else is selected.
    ''' </summary>
    Private oODBCTypeSelected As DSNTYPE = DSNTYPE.SQLODBC
    Private bMouseClicked As Boolean
    Private oODBC As Reflection.Assembly
    Private sFileServerName As String = ""
    Private sFileServerLocation As String = ""
    Private sSCMUri As String = ""
    Private sSCMUsername As String = ""
    Private sSCMPassword As String = ""
    Private sNofification As NOTIFICATIONS = NOTIFICATIONS.DONOT
    Private _oSharepoint As SharepointClass = New SharepointClass()
    Private sFileSiteServer As String
    Private sFileSiteDatabase As String
    Private sFileSiteLogin As String
    Private sFileSitePassword As String
    Private sFileSiteCustom1 As String
    Private sFileSiteCustom2 As String
    Private sFileSiteCustom3 As String
    Private bUseInterwoven As Boolean = False
    Friend pDMS As IManage.ManDMS
    Friend pSessions As IManage.IManSessions
    Friend pSession As IManage.IManSession
    Friend pContext As LanbeTor.ContextItems
    Friend pCmd As LanbeTor.ImportCmd
    Private Const CONFIGSUBFOLDER As String = "CLOUDFILER"
    Private Const DATABASENAME As String = "cpconfig.mdb"
    Private Const INTEGRATIONDEFAULTWARNING As String = "Module you selected currently not supported"
    'constants for valnevik AE detection and for AE configuration file 
    Private Const MYOBAE_HKLM_CENTRAL_KEY As String = "SOFTWARE\VALNEVIK\Central"
    ''' <summary>
    ''' The Wow6432Node keys are where 32-bit applications' HKLM entries appear on 64-bit Windows,
    ''' so both locations can be probed.
    ''' </summary>
    Private Const MYOBAE_HKLM_VPM_KEY As String = "SOFTWARE\VALNEVIK\VPM"
    Private Const MYOBAE_HKLM_WOW_CENTRAL_KEY As String = "SOFTWARE\Wow6432Node\VALNEVIK\Central"
    Private Const MYOBAE_HKLM_WOW_VPM_KEY As String = "SOFTWARE\Wow6432Node\VALNEVIK\VPM"
    Private Const MYOBAE_VB_CENTRAL_LOGIN_KEY As String = "SOFTWARE\VB and VBA Program Settings\CentralConnection\Login"
    ''' <summary>
    ''' This and the next constant are registry value names, not key paths.
    ''' </summary>
    Private Const MYOBAE_DEPLOYFOLDER_KEY As String = "DeployFolder"
    Private Const MYOBAE_CONNKEY_KEY As String = "ConnKey"

    ''' <summary>
    ''' InitializeComponent must run first so the designer-created controls exist before the form is
    ''' used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
