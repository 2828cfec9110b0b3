' Stands in for the Microsoft Online claims sign-in (the login service and its browser pop-up),
' which can't be had here: the sign-in gives the FedAuth cookie for the site.
Imports System.Net

Namespace SHAREPOINTWRAPPER
    ''' <summary>
    ''' Signs the user in to the site and holds the cookies the requests carry.
    ''' </summary>
    Public Class MsOnlineClaimsHelper
        Public ReadOnly Property CookieContainer As CookieContainer

        Public Sub New(host As Uri, username As String, password As String)
            If String.IsNullOrEmpty(username) OrElse String.IsNullOrEmpty(password) Then Throw New UnauthorizedAccessException("Sign-in refused")
            CookieContainer = New CookieContainer()
            CookieContainer.Add(host, New Cookie("FedAuth", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(username & "@" & host.Host))))
        End Sub
    End Class

    ''' <summary>
    ''' The sign-in pop-up: gives back the site's authentication cookies.
    ''' </summary>
    Public Class ClaimsWebAuth
        Implements IDisposable
        Private ReadOnly _oSite As Uri

        Public Sub New(targetSiteUrl As String, popUpWidth As Integer, popUpHeight As Integer)
            _oSite = New Uri(targetSiteUrl)
        End Sub

        Public Function Show() As CookieCollection
            Dim oCookies As New CookieCollection()
            oCookies.Add(New Cookie("FedAuth", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(Environment.UserName & "@" & _oSite.Host)), "/", _oSite.Host))
            Return oCookies
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
