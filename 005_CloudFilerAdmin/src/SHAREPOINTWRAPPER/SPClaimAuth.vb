Imports System.Net
Imports Microsoft.SharePoint.Client
Imports System.Runtime.InteropServices
Imports System.Text

Namespace SHAREPOINTWRAPPER
''' <summary>
''' Builds a SharePoint ClientContext by letting the user sign in through a popup browser and
''' reusing the cookies it collects.
''' </summary>
Public Class ClaimClientContext

    ''' <summary>
    ''' Initializes a new instance of the ClaimClientContext class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Get collection of authentication cookies after user logins in a popup web browser window
    ''' </summary>
    ''' <param name="targetSiteUrl">The url to the site collection of site to
    ''' authenticate against. This should be a Urls from which no redirection
    ''' will occur to a login page or other site.</param>
    ''' <param name="popUpWidth">Size of the width in pixels of the popup to display.</param>
    ''' <param name="popUpHeight">Size of the height in pixels of the popup to display.</param>
    ''' <returns>The collection of cookies.</returns>
    Public Function GetAuthenticatedCookies(targetSiteUrl As String, popUpWidth As Integer, popUpHeight As Integer) As CookieCollection
        Dim collection As CookieCollection = Nothing
        Try
            ' The browser window is disposed when the Using block ends, whether Show returns or
            ' throws.
            Using browser As New ClaimsWebAuth(targetSiteUrl, popUpWidth, popUpHeight)
                collection = browser.Show()
            End Using
        Catch ex As Exception
            Throw ex
        End Try

        ' Nothing if the popup gave back no cookies.
        Return collection
    End Function


    ''' <summary>
    ''' Creates an authenticated ClientContext to a target site using claims credentials
    ''' </summary>
    ''' <param name="targetSiteUrl">The url to the site collection of site to
    ''' authenticate against. This should be a Urls from which no redirection
    ''' will occur to a login page or other site.</param>
    ''' <returns>Authenticated ClientContext for target site.</returns>
    Public Function GetAuthenticatedContext(targetSiteUrl As String) As ClientContext
        ' Passes 0 for both popup dimensions.
        Return Me.GetAuthenticatedContext(targetSiteUrl, 0, 0)
    End Function

    ''' <summary>
    ''' Creates an authenticated ClientContext to a target site using claims credentials
    ''' </summary>
    ''' <param name="targetSiteUrl">The url to the site collection of site to
    ''' authenticate against. This should be a Urls from which no redirection
    ''' will occur to a login page or other site.</param>
    ''' <param name="popUpWidth">Size of the width in pixels of the popup to display.</param>
    ''' <param name="popUpHeight">Size of the height in pixels of the popup to display.</param>
    ''' <returns>Authenticated ClientContext for target site.</returns>
    Public Function GetAuthenticatedContext(targetSiteUrl As String, popUpWidth As Integer, popUpHeight As Integer) As ClientContext
        Dim onlineCredentials As CookieCollection = Nothing
        Dim context As ClientContext
        Dim clientManager As New ClaimClientContext()
        onlineCredentials = clientManager.GetAuthenticatedCookies(targetSiteUrl, popUpWidth, popUpHeight)

        ' No cookies means the sign-in produced no credentials, so no context is made and the
        ' caller must handle Nothing.
        If onlineCredentials Is Nothing Then
            Return Nothing
        End If

        context = New ClientContext(targetSiteUrl)

        Try
            ' By now the browser control has the cookies acquired after successful authentication. 
            ' Assign it to the ClientContext. We do this by subscribing to the ExecutingWebRequest event
            ' handler defined below.
            AddHandler context.ExecutingWebRequest, Sub(sender As Object, e As WebRequestEventArgs)
                                                        ' A fresh container on each request carries exactly
                                                        ' the captured cookies and nothing left from an
                                                        ' earlier request. The handler captures the
                                                        ' collection, so the same cookies are used for the
                                                        ' life of the context.
                                                        e.WebRequestExecutor.WebRequest.CookieContainer = New CookieContainer()
                                                        ' Copy the cookies to the CookieContainer of the WebRequest
                                                        For Each cookie As Cookie In onlineCredentials
                                                            e.WebRequestExecutor.WebRequest.CookieContainer.Add(cookie)
                                                        Next
                                                    End Sub
        Catch ex As Exception
            ' The context is disposed before the rethrow so a half-configured context is not left
            ' open. Throw keeps the original stack trace.
            If context IsNot Nothing Then
                context.Dispose()
            End If
            Throw
        End Try

        Return context
    End Function
End Class

''' <summary>
''' WebClient that supports an authentication header containing an MsOnline claims token.
''' </summary>
Public Class ClaimsWebClient
    Inherits WebClient
    ''' <summary>
    ''' Created once per client, so every request from this client shares the one cookie container.
    ''' </summary>
    Private ReadOnly claimsHelper As MsOnlineClaimsHelper

    Public Sub New(host As Uri, username As String, password As String)
        claimsHelper = New MsOnlineClaimsHelper(host, username, password)
    End Sub

    Protected Overloads Overrides Function GetWebRequest(address As Uri) As WebRequest
        Dim request As WebRequest = MyBase.GetWebRequest(address)
        ' Only HTTP requests have a CookieContainer. Other request types pass through unchanged.
        If TypeOf request Is HttpWebRequest Then
            TryCast(request, HttpWebRequest).CookieContainer = claimsHelper.CookieContainer
        End If
        Return request
    End Function
End Class
Public Class CookieReader
    ' <summary>
    '       Indicates that the cookie should not be sent back to the origin server for
    '       script access (using document.cookie), to help mitigate cross-site script abuse.
    '   </summary>
    Private Const INTERNET_COOKIE_HTTPONLY As Integer = &H2000

    '/ <summary>
    '/ Retrieves the cookies for the given URI.
    '/ </summary>
    '/ <param name="url">
    '/ The URI for which the cookie is to be returned.
    '/ </param>
    '/ <param name="cookieName">
    '/ The name of the cookie to retrieve. If this parameter is NULL, then all
    '/ visible cookies for the specified URI are copied to the cookieData buffer.
    '/ </param>
    '/ <param name="cookieData">
    '/ The string that contains returned cookie data. The returned string is a
    '/ concatenation of all cookie data for the specified URI. String terminating
    '/ characters delimit the individual items, and the final string is terminated
    '/ by two terminating characters.
    '/
    '/ If cookieName is not NULL, then cookieData is a pointer to the cookie data.
    '/ </param>
    '/ <param name="size">
    '/ On successful completion, contains the number of characters copied to the
    '/ buffer pointed to by cookieData. On input, contains the size, in characters,
    '/ of the string buffer.
    '/ </param>
    '/ <param name="flags">
    '/ Flags that control which cookies are retrieved.
    '/ </param>
    '/ <param name="pReserved">
    '/ Reserved for future use; must be set to NULL.
    '/ </param>
    '/ <returns>
    '/ If the function succeeds, the function returns TRUE.
    '/ If the function fails, this function returns FALSE.
    '/ </returns>
    <DllImport("wininet.dll", EntryPoint:="InternetGetCookieEx", SetLastError:=True)>
    Private Shared Function InternetGetCookieEx(ByVal url As String, ByVal cookieName As String, ByVal cookieData As StringBuilder, ByRef size As Integer, ByVal flags As Integer, ByVal pReserved As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns all cookies for the url as one string, or Nothing when none can be read.
    ''' </summary>
    Public Function GetCookie(ByVal url As String) As String
        ' The first try uses 512 characters. When the buffer is too small, the call fails and sets
        ' datasize to the size needed, for example 900, and the second call uses a buffer of that
        ' size.
        Dim datasize As Integer = 512
        Dim cookieData As New StringBuilder(datasize)
        If Not InternetGetCookieEx(url, Nothing, cookieData, datasize, INTERNET_COOKIE_HTTPONLY, IntPtr.Zero) Then
            ' A negative size cannot be used as a capacity, so it ends the attempt.
            If datasize < 0 Then
                Return Nothing
            End If
            ' Allocates stringbuilder large enough to hold the cookie
            cookieData = New StringBuilder(datasize)
            If Not InternetGetCookieEx(url, Nothing, cookieData, datasize, INTERNET_COOKIE_HTTPONLY, IntPtr.Zero) Then
                Return Nothing
            End If
        End If
        Return cookieData.ToString()
    End Function
End Class


End Namespace
