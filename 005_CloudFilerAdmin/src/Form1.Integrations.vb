' Backs the integration settings of the form: check box handlers enable or disable the matching
' input controls and set the flags iUseSP, iUseSPCustomFolder, iUseSCM and bUseInterwoven, and the
' radio buttons store the chosen NOTIFICATIONS value in sNofification. Test buttons try an SCM,
' SharePoint or Interwoven connection and report the outcome in message boxes. The SharePoint
' helper _oSharepoint is created on first use and then reused. LoginToInterwoven fills pDMS,
' pSessions and pSession, which ButtonTestLogin_Click and LogoutFromInterwoven read afterwards, so
' a login has to run before pSession is used. EncodeText and DecodeText convert text to and from
' the "&#code;" form.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.IO.File
Imports System.Security.AccessControl

Imports System.Text
Imports System.Xml
Imports Microsoft.SharePoint.Client
Imports System.Security
Imports System.Security.Permissions
Imports System.Globalization.CultureInfo
Imports System.Xml.Serialization


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The numbers do not follow declaration order: PROMPT is 0, ALWAYS is 1 and DONOT is 2, so any
    ''' stored or compared numeric value must use these values, not the position in the list.
    ''' </summary>
    Public Enum NOTIFICATIONS
        ALWAYS = 1
        PROMPT = 0
        DONOT = 2
    End Enum
    Private Enum DSNTYPE
        SQLODBC = 0     '//SQL server configured thru ODBC
        ACEODBC = 1     '//MS Access (mdb ) configured thru ODBC
        ODBCJT32 = 2    '//MS Access (acdb) configured thru ODBC
    End Enum
    '//*****************************************************************************************************
    '//   Name: EncodeText
    '//   Purpose: Encode text using ASP encoding &#
    '//*****************************************************************************************************
    Friend Function EncodeText(ByVal inText As String) As String
        ' Empty input skips the loop and returns "". A Nothing input throws on inText.Length, is
        ' caught, and also returns "".
        Dim myCounter As Integer
        Dim outText As String = ""

        Try

            ' Each character becomes "&#", its code and ";". For example, "AB" gives "&#65;&#66;".
            ' Only codes below 127 are written.
            For myCounter = 0 To inText.Length - 1
                ' Asc gives the code in the current ANSI code page, so characters with code 127 or
                ' more are dropped silently and DecodeText cannot restore them.
                If Asc(inText(myCounter)) < 127 Then
                    outText = outText & "&#" & Asc(inText(myCounter)) & ";"
                End If
            Next

            Return (outText)
        Catch ex As Exception

        End Try
        ' Reached only when an exception was caught, and returns whatever was built up to that
        ' point.
        Return outText
    End Function
    '//*****************************************************************************************************
    '//   Name: DecodeText
    '//   Purpose: Decode text using ASP encoding &# to regular text
    '//*****************************************************************************************************
    Private Function DecodeText(ByVal inText As String) As String
        Dim myCounter As Integer
        Dim outText As String = ""
        Dim aryChar(), sChar As String

        Try

            ' Splitting "&#65;&#66;" on ";" gives "&#65", "&#66" and a trailing empty piece. The
            ' empty piece is skipped below.
            aryChar = inText.Split(";")
            ' UBound includes the trailing empty piece produced by the final ";", which the check
            ' on sChar then skips.
            For myCounter = 0 To UBound(aryChar)
                ' Every "&#" in the piece is removed, not only a leading one, so "&#65" becomes
                ' "65" before conversion.
                sChar = Microsoft.VisualBasic.Strings.Replace(aryChar(myCounter), "&#", "")
                If sChar <> "" Then
                    ' A piece "0" is dropped, so "&#0;" adds nothing. The piece is compared as a
                    ' number, so a non-numeric piece throws and the text decoded so far is
                    ' returned.
                    If sChar <> 0 Then
                        ' sChar is converted to a number implicitly and Chr maps it back through
                        ' the ANSI code page, reversing Asc in EncodeText; for example, "65" gives
                        ' "A". A value Chr rejects throws, and the text decoded so far is
                        ' returned.
                        outText = outText & Chr(sChar)
                    End If

                End If
            Next

            Return (outText)
        Catch ex As Exception

        End Try
        Return outText
    End Function
    ''' <summary>
    ''' Builds the SCM connection from the stored settings sSCMUri, sSCMUsername and sSCMPassword
    ''' rather than from the text boxes, then calls RetrieveWebSpaces. Success is reported only when
    ''' folderInfo.xml exists in sConfigPath afterwards; if it is missing, no message is shown.
    ''' </summary>
    Private Sub ButtonTestSCM_Click(sender As Object, e As EventArgs)
        Dim iErr As Integer = 8
        Try
            Dim oConnection As New SCMLib.SCMCCHClass(GetWebSiteUrl(sSCMUri), sSCMUsername, sSCMPassword)
            If oConnection IsNot Nothing Then
                oConnection.RetrieveWebSpaces()
                If System.IO.File.Exists(sConfigPath & "\folderInfo.xml") Then
                    MsgBox("Successfully connected to SCM server", MsgBoxStyle.Information, "Valid Connection")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Function GetWebSiteUrl(ByVal siteUrl As String) As String
        GetWebSiteUrl = String.Empty
        If String.IsNullOrEmpty(siteUrl) Then
            Return GetWebSiteUrl
        End If
        ' if url doesn't contain "http", then add it
        If (siteUrl.Substring(0, 4).ToLower <> "http") Then
            Return "http://" + siteUrl
        Else
            Return siteUrl
        End If
    End Function
    Private Sub ButtonSPTest_Click(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.AppStarting
        Try
            ' The fields are checked in the order site, user and password. The first empty one
            ' shows its message and leaves before any connection attempt.
            If TextBoxSiteURI.Text = "" Then
                MsgBox("Microsoft Sharepoint site id required", MsgBoxStyle.Critical, "Site id missing")
                Exit Sub
            End If
            If TextBoxSPUsername.Text = "" Then
                MsgBox("Microsoft Sharepoint user id required", MsgBoxStyle.Critical, "User id missing")
                Exit Sub
            End If
            If TextBoxSPPassword.Text = "" Then
                MsgBox("Microsoft Sharepoint user id password required", MsgBoxStyle.Critical, "User id password missing")
                Exit Sub
            End If
            ' The instance is kept in _oSharepoint and reused by later clicks, so every test goes
            ' through the same SharepointClass object.
            If _oSharepoint Is Nothing Then
                _oSharepoint = New SharepointClass
            End If
            If _oSharepoint.ConnectToSharepoint(TextBoxSiteURI.Text, TextBoxSPUsername.Text, TextBoxSPPassword.Text) Then
                MsgBox("Connect successfully to sharepoint")
            Else
                MsgBox("Not connected to sharepoint - please check your internet connection and/or your sharepoint connection details")
            End If
        Catch ex As Exception

        End Try
        Me.Cursor = Cursors.Default
    End Sub


    '====================================================================
    Private Sub CheckBoxUseSP_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBoxUseSP.CheckStateChanged, CheckBoxUseSP.CheckedChanged

        ' The handler is bound to both CheckStateChanged and CheckedChanged, so it can run twice
        ' for one click; both runs set the same values. The Indeterminate state changes nothing
        ' here.
        If CheckBoxUseSP.CheckState = CheckState.Checked Then
            TextBoxSiteURI.Enabled = True
            TextBoxSPUsername.Enabled = True
            TextBoxSPPassword.Enabled = True
            TextBoxSPRootFolder.Enabled = True
            iUseSP = 1
        ElseIf CheckBoxUseSP.CheckState = CheckState.Unchecked Then
            TextBoxSiteURI.Enabled = False
            TextBoxSPUsername.Enabled = False
            TextBoxSPPassword.Enabled = False
            TextBoxSPRootFolder.Enabled = False
            iUseSP = 0
        End If
    End Sub

    Private Sub CheckBoxSPUseCustomRootFolder_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBoxSPUseCustomRootFolder.CheckStateChanged, CheckBoxSPUseCustomRootFolder.CheckedChanged
        ' Unlike CheckBoxUseSP, the Indeterminate state is handled here the same way as Unchecked.
        If CheckBoxSPUseCustomRootFolder.CheckState = CheckState.Checked Then
            TextBoxUseSPCustomFolder.Enabled = True
            iUseSPCustomFolder = 1
        ElseIf CheckBoxSPUseCustomRootFolder.CheckState = CheckState.Unchecked Then
            TextBoxUseSPCustomFolder.Enabled = False
            iUseSPCustomFolder = 0
        Else
            TextBoxUseSPCustomFolder.Enabled = False
            iUseSPCustomFolder = 0
        End If


    End Sub

    Private Sub CheckBoxUseSCM_CheckStateChanged1(sender As Object, e As EventArgs) Handles CheckBoxUseSCM.CheckStateChanged, CheckBoxUseSCM.CheckedChanged
        ' Every state other than Checked, Indeterminate included, disables the SCM fields and sets
        ' iUseSCM to 0.
        If CheckBoxUseSCM.CheckState = CheckState.Checked Then
            TextBoxSCMURL.Enabled = True
            TextBoxSCMUsername.Enabled = True
            TextBoxSCMPassword.Enabled = True
            iUseSCM = 1
        Else
            TextBoxSCMURL.Enabled = False
            TextBoxSCMUsername.Enabled = False
            TextBoxSCMPassword.Enabled = False
            iUseSCM = 0

        End If
    End Sub


    Private Sub ButtonTestSCM_Click_1(sender As Object, e As EventArgs) Handles ButtonTestSCM.Click
        Dim iErr As Integer = 8
        Try
            Me.Cursor = Cursors.AppStarting
            Dim oConnection As New SCMLib.SCMCCHClass(GetWebSiteUrl(sSCMUri), sSCMUsername, sSCMPassword)
            If oConnection IsNot Nothing Then
                oConnection.RetrieveWebSpaces()
                If System.IO.File.Exists(sConfigPath & "\folderInfo.xml") Then
                    MsgBox("Successfully connected to SCM server", MsgBoxStyle.Information, "Valid Connection")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Runs after both success and a caught exception, because the Catch only shows the
        ' message.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonSPTest_Click_1(sender As Object, e As EventArgs) Handles ButtonSPTest.Click
        Me.Cursor = Cursors.AppStarting
        Try
            If TextBoxSiteURI.Text = "" Then
                MsgBox("Microsoft Sharepoint site id required", MsgBoxStyle.Critical, "Site id missing")
                Exit Sub
            End If
            If TextBoxSPUsername.Text = "" Then
                MsgBox("Microsoft Sharepoint user id required", MsgBoxStyle.Critical, "User id missing")
                Exit Sub
            End If
            If TextBoxSPPassword.Text = "" Then
                MsgBox("Microsoft Sharepoint user id password required", MsgBoxStyle.Critical, "User id password missing")
                Exit Sub
            End If
            If _oSharepoint Is Nothing Then
                _oSharepoint = New SharepointClass
            End If
            If _oSharepoint.ConnectToSharepoint(TextBoxSiteURI.Text, TextBoxSPUsername.Text, TextBoxSPPassword.Text) Then
                MsgBox("Connect successfully to sharepoint")
            Else
                MsgBox("Not connected to sharepoint - please check your internet connection and/or your sharepoint connection details")
            End If
        Catch ex As Exception
            MsgBox("Not connected to sharepoint, error: " & ex.Message)
        Finally
            ' Finally also runs when a validation check leaves through Exit Sub, so the cursor is
            ' always restored.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub txtPortalPath_GotFocus1(sender As Object, e As EventArgs) Handles txtPortalPath.GotFocus
        ' Focus and mouse clicks on the portal path box both set bValueChange; nothing in this
        ' code resets it.
        bValueChange = True
    End Sub

    Private Sub txtPortalPath_MouseClick1(sender As Object, e As MouseEventArgs) Handles txtPortalPath.MouseClick
        bValueChange = True
    End Sub

    Private Sub ButtonCloudFolder_Click(sender As Object, e As EventArgs) Handles ButtonCloudFolder.Click
        ' The picker receives a caption and the name of the target text box as a string, not the
        ' control itself.
        LaunchFolderPicker("Cloud Folder", "txtPortalPath")
    End Sub

    Private Sub txtMobileDevice_GotFocus(sender As Object, e As EventArgs) Handles txtMobileDevice.GotFocus
        bValueChange = True
    End Sub

    Private Sub txtMobileDevice_MouseClick(sender As Object, e As MouseEventArgs) Handles txtMobileDevice.MouseClick
        bValueChange = True
    End Sub

    Private Sub ButtonTabletFolder_Click(sender As Object, e As EventArgs) Handles ButtonTabletFolder.Click
        LaunchFolderPicker("Tablet Folder", "txtMobileDevice")
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being unchecked as well, so the If lets only the newly
    ''' checked button write sNofification, and the last selection wins.
    ''' </summary>
    Private Sub RadioButtonAlwaysSent_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonAlwaysSent.CheckedChanged
        If RadioButtonAlwaysSent.Checked Then
            sNofification = NOTIFICATIONS.ALWAYS
        End If

    End Sub

    Private Sub RadioButtonPromptMe_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonPromptMe.CheckedChanged
        If RadioButtonPromptMe.Checked Then
            sNofification = NOTIFICATIONS.PROMPT
        End If
    End Sub


    Private Sub RadioButtonDoNotNotify_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonDoNotNotify.CheckedChanged
        If RadioButtonDoNotNotify.Checked Then
            sNofification = NOTIFICATIONS.DONOT
        End If
    End Sub

    Private Sub LabelShowPassword_MouseHover(sender As Object, e As EventArgs) Handles LabelShowPassword.MouseHover
        LabelShowPassword.ForeColor = Color.Red
        ' Assigning Nothing sets the mask character to zero, which shows the password as plain
        ' text; MouseLeave puts "*" back.
        TextBoxFileSitePassword.PasswordChar = Nothing
    End Sub

    Private Sub LabelShowPassword_MouseLeave(sender As Object, e As EventArgs) Handles LabelShowPassword.MouseLeave
        LabelShowPassword.ForeColor = Color.SteelBlue
        TextBoxFileSitePassword.PasswordChar = "*"c
    End Sub

    Private Sub CheckBoxInterwoven_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBoxInterwoven.CheckStateChanged, CheckBoxInterwoven.CheckedChanged
        ' Both Interwoven group boxes are enabled or disabled together with bUseInterwoven, and
        ' Indeterminate leaves all three unchanged.
        If CheckBoxInterwoven.CheckState = CheckState.Checked Then
            GroupBoxInterwoven.Enabled = True
            GroupBoxFileSiteProfile.Enabled = True
            bUseInterwoven = True
        ElseIf CheckBoxInterwoven.CheckState = CheckState.Unchecked Then
            GroupBoxInterwoven.Enabled = False
            GroupBoxFileSiteProfile.Enabled = False
            bUseInterwoven = False
        End If
    End Sub

    Private Sub ButtonTestLogin_Click(sender As Object, e As EventArgs) Handles ButtonTestLogin.Click
        Try
            ' The text box values are passed, and the Boolean result is ignored; the check below
            ' reads pSession.Connected instead. If pSession was never assigned, that read throws
            ' and the Catch reports it.
            LoginToInterwoven(TextBoxFileSiteServer.Text, TextBoxFileSiteLogin.Text, TextBoxFileSitePassword.Text, TextBoxFileSiteDMS.Text)
            If pSession.Connected Then
                MsgBox("Credential validated...", vbInformation, "Validation")
                ' On a successful test the session is logged out again, so the test does not leave
                ' a connection open.
                LogoutFromInterwoven()
            Else
                MsgBox("Cannot validate the credential provided, please revise and try again.", vbExclamation, "Validation")
            End If
        Catch ex As Exception
            MsgBox("Login failed, error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new ManDMS on each call, replacing pDMS, adds a session for the server and logs
    ''' in. It returns True only when the session reports itself as connected; any exception is
    ''' shown in a message box and False is returned.
    ''' </summary>
    Friend Function LoginToInterwoven(ByVal inServer As String, ByVal inUsername As String, ByVal inPass As String, Optional inDMS As String = "") As Boolean
        Dim outPass As String
        Dim outServer As String
        Dim outUsername As String
        Dim sMsg As String = ""
        Try

            sMsg = ""
            pDMS = New IManage.ManDMS
            ' The stored sFileSite values are used only when all three inputs are empty. For
            ' example, ("srv", "", "") logs in to "srv" with an empty user name and password.
            If inServer = "" And inUsername = "" And inPass = "" Then
                outServer = sFileSiteServer
                outUsername = sFileSiteLogin
                outPass = sFileSitePassword

            Else
                outServer = inServer
                outUsername = inUsername
                outPass = inPass
            End If
            pSessions = pDMS.Sessions
            ' The new session is kept in pSession, which ButtonTestLogin_Click and
            ' LogoutFromInterwoven read after this call returns.
            pSession = pSessions.Add(outServer)
            pSession.Login(outUsername, outPass)

            If pSession.Connected Then
                Return True
            Else
                sMsg = "Login to interwoven was not successful"
                Return False
            End If
        Catch ex As Exception
            MsgBox("LoginToInterwoven, error: " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Does nothing when no session exists. pSession is not cleared after Logout, so later reads
    ''' see the logged-out session object.
    ''' </summary>
    Friend Sub LogoutFromInterwoven()
        If pSession Is Nothing Then
        Else
            pSession.Logout()
        End If
    End Sub

End Class
