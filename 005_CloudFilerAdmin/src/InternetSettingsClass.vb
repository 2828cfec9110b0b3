' Declares a class that derives from the Globals data class and adds one Friend function,
' GetInternetSettings, which is callable only within this assembly.
Imports System
Imports System.Data.Odbc
Imports Obdeno.SCMClient.Data.Globals
Imports Obdeno.SCMClient

Public Class InternetSettingsClass
    Inherits Obdeno.SCMClient.Data.Globals

    Friend Function GetInternetSettings()

    End Function


End Class
