' Stands in for the SharePoint Online sign-in service: its pop-up, where the user signs in and whose
' cookies the client context then sends, and its claims helpers. Here the "pop-up" requests the
' site and hands back the cookies the site's answer sets.
Imports System.Net

Namespace SHAREPOINTWRAPPER
Public Class ClaimsWebAuth
    Implements IDisposable

    Private ReadOnly _sTargetSiteUrl As String

    Public Sub New(ByVal targetSiteUrl As String, ByVal popUpWidth As Integer, ByVal popUpHeight As Integer)
        _sTargetSiteUrl = targetSiteUrl
    End Sub

    ''' <summary>
    ''' Returns the cookies set while signing in to the site, or Nothing when it set none.
    ''' </summary>
    Public Function Show() As CookieCollection
        Dim oRequest As HttpWebRequest = CType(WebRequest.Create(_sTargetSiteUrl), HttpWebRequest)
        oRequest.CookieContainer = New CookieContainer()
        oRequest.GetResponse().Close()
        Dim oCookies As CookieCollection = oRequest.CookieContainer.GetCookies(oRequest.RequestUri)
        Return If(oCookies.Count = 0, Nothing, oCookies)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class MsOnlineClaimsHelper
End Class
End Namespace
