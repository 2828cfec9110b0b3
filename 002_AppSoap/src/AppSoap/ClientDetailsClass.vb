' Holds registrant, licence and product details as a plain property bag; each string property
' starts empty except TODAYRUNASTRIAL, which stays Nothing until assigned.
Option Strict Off
Option Explicit On

Namespace AppSoap
Public Class ClientDetailsClass
    Public Property REGISTRANTNAME As String = ""
    Public Property REGISTRANTEMAIL As String = ""
    Public Property LICENCEPARTONE As String = ""
    Public Property LICENCEPARTTWO As String = ""
    Public Property LICENCEPARTTHREE As String = ""
    Public Property PRODUCTNAME As String = ""
    Public Property LICENCEDOCUMENTTYPE As String = ""
    Public Property NUMBEROFLICENCE As String = ""
    Public Property ISTERMINALSERVER As Boolean = False
    Public Property TODAYRUNASTRIAL As String
End Class
End Namespace
