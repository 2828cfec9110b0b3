' Obtains authentication cookies from a ClaimsWebAuth window and builds a SharePoint ClientContext
' that sends those cookies with each request. GetAuthenticatedContext calls
' GetAuthenticatedCookies first. If that yields Nothing, no context is made. Otherwise an
' ExecutingWebRequest handler attaches the cookies and a fixed set of headers to every outgoing
' request. The caller owns the returned context and must dispose it.
Imports Microsoft.SharePoint.Client
Imports System.Net

Namespace SHAREPOINTWRAPPER
Public Class ClaimClientContext
    ''' <summary>
    ''' Fixed browser-like user agent string applied to every request made by contexts built here.
    ''' </summary>
    Const userAgent As String = "Mozilla/5.0 (compatible; MSIE 9.0; Windows NT 6.1; WOW64; Trident/5.0)"
    ''' <summary>
    ''' Shows the ClaimsWebAuth window, sized by the arguments, and returns whatever cookies Show
    ''' yields; the Using block disposes the window object even when Show throws, and any exception
    ''' passes on to the caller.
    ''' </summary>
    Public Function GetAuthenticatedCookies(ByVal targetSiteUrl As String, ByVal popUpWidth As Integer, ByVal popUpHeight As Integer) As CookieCollection
        Dim authCookie As CookieCollection = Nothing

        Try
            Using wa As ClaimsWebAuth = New ClaimsWebAuth(targetSiteUrl, popUpWidth, popUpHeight)
                authCookie = wa.Show()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        Return authCookie

    End Function


    ''' <summary>
    ''' Passes 0 for both sizes to the three-argument overload.
    ''' </summary>
    Public Function GetAuthenticatedContext(ByVal targetSiteUrl As String) As ClientContext
        Return GetAuthenticatedContext(targetSiteUrl, 0, 0)
    End Function

    Public Function GetAuthenticatedContext(ByVal targetSiteUrl As String, ByVal popUpWidth As Integer, ByVal popUpHeight As Integer) As ClientContext

        Dim authCookies As CookieCollection = Nothing

        Dim cltProxy As ClaimClientContext = New ClaimClientContext()
        authCookies = cltProxy.GetAuthenticatedCookies(targetSiteUrl, popUpWidth, popUpHeight)

        ' No cookies means no context, so callers must check the result for Nothing.
        If (authCookies Is Nothing) Then
            Return Nothing
        End If

        Dim context As ClientContext = New ClientContext(targetSiteUrl)

        Try
            ' Runs before each request, so every call the context makes carries the same captured
            ' cookie set.
            AddHandler context.ExecutingWebRequest, New EventHandler(Of WebRequestEventArgs)(Sub(sender, e)
                                                                                                 e.WebRequestExecutor.WebRequest.UserAgent = userAgent
                                                                                                 CType(e.WebRequestExecutor.WebRequest, HttpWebRequest).Method = "POST"
                                                                                                 e.WebRequestExecutor.WebRequest.Accept = "*/*"
                                                                                                 CType(e.WebRequestExecutor.WebRequest, HttpWebRequest).ContentType = "multipart/form-data; charset=utf-8"
                                                                                                 e.WebRequestExecutor.WebRequest.AllowAutoRedirect = True
                                                                                                 CType(e.WebRequestExecutor.WebRequest, HttpWebRequest).Headers.Add("Accept-Language", "en-us")
                                                                                                 CType(e.WebRequestExecutor.WebRequest, HttpWebRequest).Headers.Add("Translate", "F")
                                                                                                 CType(e.WebRequestExecutor.WebRequest, HttpWebRequest).Headers.Add("Cache-Control", "private")
                                                                                                 ' A new container for each request holds only the
                                                                                                 ' captured cookies, not any the server set on
                                                                                                 ' earlier responses.
                                                                                                 e.WebRequestExecutor.WebRequest.CookieContainer = New CookieContainer()

                                                                                                 For Each fedAuth As Cookie In authCookies
                                                                                                     e.WebRequestExecutor.WebRequest.CookieContainer.Add(fedAuth)
                                                                                                 Next

                                                                                             End Sub)
        Catch ex As Exception
            ' Disposes the partly set-up context before rethrowing, so it is not left open.
            If (context IsNot Nothing) Then
                context.Dispose()
            End If

            Throw
        End Try

        Return context

    End Function
End Class
End Namespace
