''' <summary>
''' Holds an admin username, an admin password and a site URL as plain read/write properties. The
''' constructor sets all three at once through the property setters. Values are stored exactly as
''' given, without validation or null checks.
''' </summary>
Public Class LoginProperties

    Private _sAdminPassword As String
    Private _sAdminUsername As String
    Private _sSiteURL As String

#Region " Public Properties "

    Public Property AdminPassword() As String
        Get
            Return _sAdminPassword
        End Get
        Set(value As String)
            _sAdminPassword = value
        End Set
    End Property

    Public Property AdminUsername() As String
        Get
            Return _sAdminUsername
        End Get
        Set(value As String)
            _sAdminUsername = value
        End Set
    End Property

    Public Property SiteURL() As String
        Get
            Return _sSiteURL
        End Get
        Set(value As String)
            _sSiteURL = value
        End Set
    End Property
    Public Sub New(ByVal adminUser As String, ByVal adminPassword As String, ByVal siteURL As String)
        Me.AdminPassword = adminPassword
        Me.AdminUsername = adminUser
        Me.SiteURL = siteURL
    End Sub

#End Region

End Class
