''' <summary>
''' Extends Obdeno.SCMClient.Data.Globals with a Friend GetInternetSettings function.
''' </summary>
Public Class InternetSettingsClass
Inherits Obdeno.SCMClient.Data.Globals

    Friend Function GetInternetSettings()

    End Function
End Class
