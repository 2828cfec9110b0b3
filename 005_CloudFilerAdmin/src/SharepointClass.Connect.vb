Imports System.Net
Imports Microsoft.SharePoint.Client

Partial Public Class SharepointClass
    ''' <summary>
    ''' Keeps the site and credentials, then connects with them.
    ''' </summary>
    Friend Function ConnectToSharepoint(inSiteURI As String, inUsername As String, inPassword As String) As Boolean
        sSPSiteURI = CheckURI(inSiteURI)
        sSiteUname = inUsername
        sSitePassword = inPassword
        Return ConnectToSharepoint()
    End Function

    ''' <summary>
    ''' Signs in with the kept credentials and makes the client context and its web; True once the
    ''' web has loaded.
    ''' </summary>
    Friend Function ConnectToSharepoint() As Boolean
        _ConnectToSharePoint = False
        Try
            _oClientHelper = New SHAREPOINTWRAPPER.MsOnlineClaimsHelper(New Uri(sSPSiteURI), sSiteUname, sSitePassword)
            _oClientContext = New ClientContext(sSPSiteURI)
            _oClientContext.Credentials = New NetworkCredential(sSiteUname, sSitePassword)
            AddHandler _oClientContext.ExecutingWebRequest, Sub(sender As Object, e As WebRequestEventArgs) e.WebRequestExecutor.WebRequest.CookieContainer = _oClientHelper.CookieContainer
            _oClientWeb = _oClientContext.Web
            _oClientContext.Load(_oClientWeb)
            _oClientContext.ExecuteQuery()
            _ConnectToSharePoint = True
        Catch ex As Exception
            Console.WriteLine("Sharepoint - connect error: " & ex.Message)
            _oClientContext = Nothing
        End Try
        Return _ConnectToSharePoint
    End Function
End Class
