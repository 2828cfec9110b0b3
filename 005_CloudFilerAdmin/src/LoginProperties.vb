''' <summary>
''' Holds an administrator username, password and site URL as three mutable strings, each read and
''' written through a property that stores or returns its private field unchanged. The constructor
''' takes the user, password and URL in that order and assigns them through the properties, so
''' construction and later assignment store values the same way.
''' </summary>
Public Class LoginProperties


    Public Property AdminPassword() As String
        Get
            Return _sAdmPwd
        End Get
        Set(ByVal Value As String)
            _sAdmPwd = Value
        End Set
    End Property

    Public Property AdminUsername() As String
        Get
            Return _sAdmUser
        End Get
        Set(ByVal Value As String)
            _sAdmUser = Value
        End Set
    End Property

    Public Property SiteURL() As String
        Get
            Return _strSiteUrl
        End Get
        Set(ByVal Value As String)

            _strSiteUrl = Value

        End Set
    End Property


    Public Sub New(ByVal adminUser As String, ByVal adminPassword As String, ByVal siteURL As String)
        Me.AdminPassword = adminPassword
        Me.AdminUsername = adminUser
        Me.SiteURL = siteURL
    End Sub


    Private _sAdmPwd As String
    Private _sAdmUser As String

    Private _strSiteUrl As String
End Class
