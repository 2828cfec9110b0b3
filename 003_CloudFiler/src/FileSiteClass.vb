' Wraps an IManage document-management session. LoginToInterwoven creates the ManDMS object, opens
' a session on a server and binds the database named by the global sFileSiteDatabase, storing each
' in shared fields. GetFolderListing reads those fields to run a profile search on three custom
' attributes, reconnecting first if the session has dropped, and LogoutFromInterwoven closes the
' session. FindFolder and TrimNull are standalone helpers that match a folder by name and cut a
' string at its first null character. Errors are reported through writeReport and message boxes
' rather than thrown.
Imports System.Windows.Forms
Imports IManage
Public Class FileSiteClass

    ''' <summary>
    ''' Shared state set by LoginToInterwoven; the session fields are read by LogoutFromInterwoven
    ''' and GetFolderListing, so a login must run before either of them.
    ''' </summary>
    Friend pDMS As IManage.ManDMS
    Friend pSessions As IManage.IManSessions
    Friend pSession As IManage.IManSession
    Friend pContext As LanbeTor.ContextItems
    Friend pCmd As LanbeTor.ImportCmd

    ''' <summary>
    ''' Assigned only when a login succeeds; GetFolderListing searches this database.
    ''' </summary>
    Friend pDatabase As IManage.IManDatabase
    ''' <summary>
    ''' Returns True only when the session reports itself connected; any exception shows a message
    ''' box, logs the error and returns the Boolean default, False.
    ''' </summary>
    Friend Function LoginToInterwoven(ByVal inServer As String, ByVal inUsername As String, ByVal inPass As String, Optional ByVal inDMS As String = "") As Boolean
        Dim sPass As String
        Dim sServer As String
        Dim sUserID As String
        Dim sMsg As String = ""
        Try

            writeReport("executing ...", 0)
            sMsg = ""

            writeReport("Create worksite object ...", 0)
            pDMS = New IManage.ManDMS

            writeReport("Checking the login details ...", 0)
            ' The stored sFileSite settings are used only when all three arguments are empty; for
            ' example, server "srv" with an empty user and password logs in with those empty
            ' credentials, not the stored ones.
            If inServer = "" And inUsername = "" And inPass = "" Then
                sServer = sFileSiteServer
                sUserID = sFileSiteLogin
                sPass = sFileSitePassword
            Else
                sServer = inServer
                sUserID = inUsername
                sPass = inPass
            End If

            writeReport("Create session details ...", 0)
            pSessions = pDMS.Sessions
            ' The session is stored before Login runs, so LogoutFromInterwoven can still reach it
            ' if the login fails.
            pSession = pSessions.Add(sServer)
            writeReport("Try the Login to interwoven on dms : " & sFileSiteDatabase & " using userid:" & sUserID, 0)
            pSession.Login(sUserID, sPass)
            If pSession.Connected = True Then
                writeReport("Login to interwoven was Successful on dms : " & sFileSiteDatabase, 0)
                ' The database is looked up by the global name, not by any argument passed in.
                pDatabase = pSession.Databases.ItemByName(sFileSiteDatabase)
                LoginToInterwoven = True
            Else
                writeReport("Login to interwoven was not successful - Import routine can not proceed", 0)
                sMsg = "Login to interwoven was not successful - Import routine can not proceed"
                LoginToInterwoven = False
            End If

        Catch er As Exception
            MsgBox("LoginToInterwoven, error: " & er.Message)
            writeReport("LoginToInterwoven, error: " & er.Message, -1)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Only logs when no session exists; pSession is not cleared afterwards.
    ''' </summary>
    Friend Sub LogoutFromInterwoven()
        writeReport("Loging out from interwoven ...", 0)
        If Not pSession Is Nothing Then
            pSession.Logout()
            writeReport("Log out from interwoven ... successful", 0)
        End If

    End Sub
    ''' <summary>
    ''' Searches one level of a folder collection by 1-based index and returns the subfolders of the
    ''' first folder whose name equals inLookupFolder, or Nothing if none matches; On Error Resume
    ''' Next keeps errors from reaching the caller.
    ''' </summary>
    Public Function FindFolder(ByVal inFolder As IManage.IManFolders, ByVal inLookupFolder As String) As IManage.IManFolders
        On Error Resume Next
        Dim i As Integer
        FindFolder = Nothing
        If inFolder.Count > 0 Then
            For i = 1 To inFolder.Count
                If inFolder.ItemByIndex(i).Name = inLookupFolder Then
                    FindFolder = inFolder.ItemByIndex(i).SubFolders
                    Exit Function
                End If
            Next
        End If

    End Function
    ''' <summary>
    ''' Cuts the string at its first Chr(0): "ab" &amp; Chr(0) &amp; "cd" gives p = 3 and returns
    ''' "ab". A leading null returns "", and only a string without any null is trimmed of
    ''' surrounding spaces.
    ''' </summary>
    Public Function TrimNull(ByVal sTmp As String) As String
        Dim p As Long
        p = InStr(sTmp, Chr(0))
        Select Case p
            Case Is > 1
                TrimNull = Left(sTmp, p - 1)
            Case 1
                TrimNull = ""
            Case 0
                TrimNull = Trim(sTmp)
        End Select

    End Function
    ''' <summary>
    ''' Returns the documents whose Custom1 to Custom3 profile values equal the stored
    ''' sFileSiteCustom settings, or Nothing when no connection can be made or an error occurs.
    ''' </summary>
    Friend Function GetFolderListing() As IManage.IManContents
        Dim vCont As IManage.IManContents = Nothing
        Dim ProfSearchParams As IManage.IManProfileSearchParameters
        Dim colprofs As New Dictionary(Of IManage.imProfileAttributeID, String)

        Dim doclist As List(Of IManage.IManDocument)
        Dim kvp As KeyValuePair(Of IManage.imProfileAttributeID, String) = New KeyValuePair(Of IManage.imProfileAttributeID, String)

        Try
            doclist = New List(Of IManage.IManDocument)
            colprofs.Add(imProfileAttributeID.imProfileCustom1, sFileSiteCustom1)
            colprofs.Add(imProfileAttributeID.imProfileCustom2, sFileSiteCustom2)
            colprofs.Add(imProfileAttributeID.imProfileCustom3, sFileSiteCustom3)

            ' pSession must already exist from an earlier login; a dropped connection triggers one
            ' reconnect attempt with the stored settings.
            If pSession.Connected = False Then
                LoginToInterwoven(sFileSiteServer, sFileSiteLogin, sFileSitePassword, sFileSiteServer)
            End If
            If pSession.Connected Then

                ProfSearchParams = pDMS.CreateProfileSearchParameters
                For Each kvp In colprofs
                    ProfSearchParams.Add(kvp.Key, kvp.Value)
                Next
                vCont = pDatabase.SearchDocuments(ProfSearchParams, True)
            End If
        Catch er As Exception
            MsgBox("Error: " & er.Message)
        End Try
        Return vCont
    End Function

End Class
