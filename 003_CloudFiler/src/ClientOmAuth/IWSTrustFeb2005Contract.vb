' Declares a WCF service contract that sends a WS-Trust February 2005 Issue request as a raw
' Message and gets back the response Message through the asynchronous Begin/End pattern; the
' exchange is required to be both signed and encrypted.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Application

Imports System.Xml.Serialization
Imports System.ServiceModel.Security
Imports System.IdentityModel.Tokens
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Imports System.Xml.XPath
Imports System.Security.Cryptography.X509Certificates


Namespace ClientOmAuth

' <summary>
' Define a WCF client proxy extension for acquiring SAML tokens out 
' of a SharePoint STS
' </summary>
#Region "IWSTrustFeb2005Contract"
<System.ServiceModel.ServiceContractAttribute()> _
Public Interface IWSTrustFeb2005Contract
    ''' <summary>
    ''' BeginIssue starts the call. EndIssue takes the IAsyncResult that BeginIssue returned and
    ''' yields the reply. Together the two methods form one operation.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://schemas.xmlsoap.org/ws/2005/02/trust/RST/Issue", ReplyAction:="http://schemas.xmlsoap.org/ws/2005/02/trust/RSTR/Issue", ProtectionLevel:=Net.Security.ProtectionLevel.EncryptAndSign)> _
    Function BeginIssue(ByVal request As System.ServiceModel.Channels.Message, ByVal callback As System.AsyncCallback, ByVal state As Object) As System.IAsyncResult
    Function EndIssue(ByVal asyncResult As System.IAsyncResult) As System.ServiceModel.Channels.Message
End Interface
#End Region
End Namespace
