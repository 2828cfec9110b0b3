Namespace AppSoap
Public Class LicenceDialog


    ''' <summary>
    ''' DialogResult is set before it is copied into g_ActivationResult, so the global receives OK
    ''' rather than the previous value. Close then ends the modal dialog.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        g_ActivationResult = DialogResult
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mirrors the OK handler with Cancel, so code reading g_ActivationResult instead of the
    ''' ShowDialog return still sees the user's choice.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        g_ActivationResult = DialogResult
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the product name only when a profile exists and clears the status icons. OK is hidden,
    ''' so the dialog can only be left through Cancel until validation or the trial path makes OK
    ''' visible again.
    ''' </summary>
    Private Sub LicenceDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not g_LicenceProfile Is Nothing Then
            lblProductName.Text = g_LicenceProfile.PRODUCTNAME
        End If
        Me.PictureBoxRN.Image = Nothing
        Me.PictureBoxRE.Image = Nothing

        Me.pbValidated.Image = Nothing
        Me.OK_Button.Text = "OK"
        Me.OK_Button.Visible = False
    End Sub

    ''' <summary>
    ''' Enables or disables the name, e-mail, three key boxes and validate button as one group.
    ''' </summary>
    Private Sub EnableDisableEdit(ByVal bEnable As Boolean)
        Me.txtRegistrantName.Enabled = bEnable
        Me.txtRegistrantEmail.Enabled = bEnable
        Me.txtKey1.Enabled = bEnable
        Me.txtKey2.Enabled = bEnable
        Me.txtKey3.Enabled = bEnable
        Me.btnGoValidate.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' Decides the licence state from the reply of cfgDecode. "ISTRIAL" runs the trial path and
    ''' returns True unless an exception is thrown. "NONE" asks for keys and returns False, and any
    ''' other reply returns False without a message. g_bIsActivated is reset to False first, so an
    ''' exception raised before the trial path finishes returns False through the Catch.
    ''' </summary>
    Private Function CheckForTrial() As Boolean
        Dim bTrial As Boolean = False
        Dim sMsg As String = ""
        Try
            g_bIsActivated = False
            Me.UpdateWaitControl("Check if trial")
            sMsg = GetTrialAssist.cfgDecode()
            If sMsg = "ISTRIAL" Then
                ' Do we have TRIAL
                sMsg = ""
                Me.UpdateWaitControl("Activating trial")
                ' An empty reply from TrialValidate(False) is taken as no existing trial, and the
                ' branch below then calls TrialValidate(True) to set one up.
                sMsg = GetTrialAssist.TrialValidate(False)
                If sMsg = "" Then
                    '
                    ' No trial found, set one up
                    '
                    sMsg = ""
                    Me.UpdateWaitControl("Setting up trial licence")
                    sMsg = GetTrialAssist.TrialValidate(True)
                    ' Even when the new trial cannot be confirmed, execution falls through to the
                    ' Continue handling below and the function still reports activation.
                    If sMsg = "" Then
                        MsgBox("The trial licence could not be confirmed.", MsgBoxStyle.Information, "Trial licence")
                    Else
                        Me.UpdateWaitControl("Checking trial licence with server")
                        sMsg = ""
                        ' Only the exact reply "Timeout" aborts here. Any other text from
                        ' ValidateSLA continues to the ACTIVATED status.
                        sMsg = g_Lic.ValidateSLA(g_LicenceProfile.PRODUCTNAME, g_LicenceProfile.REGISTRANTNAME, g_LicenceProfile.REGISTRANTEMAIL, g_ClientServerDB, "")
                        If sMsg = "Timeout" Then
                            Me.UpdateWaitControl("")
                            Throw New System.Exception(sMsg)
                        End If
                        Me.UpdateWaitControl("ACTIVATED")
                    End If
                Else
                    '
                    ' We have a trial
                    '
                    Me.UpdateWaitControl("Trial OK")
                    '
                    ' Check we can talk with the server
                    '
                    ' *****************************************************************************
                    sMsg = "" ' Clear out the error

                    Me.UpdateWaitControl("Check network")
                    ' "Timeout" is compared case-sensitively but "cannot connect" in any case. For
                    ' example, "Cannot Connect" throws while "TIMEOUT" does not. A thrown message
                    ' reaches the Catch, which shows it and returns False.
                    sMsg = g_Lic.CheckConection("1").ToString
                    If sMsg = "Timeout" Or LCase(sMsg) = "cannot connect" Then
                        Me.UpdateWaitControl("")
                        Throw New System.Exception(sMsg)
                    End If
                    '
                    ' There was an error and no choice so exit
                    '
                    ' *****************************************************************************
                    sMsg = ""
                    sMsg = g_Lic.ValidateSLA(g_LicenceProfile.PRODUCTNAME, g_LicenceProfile.REGISTRANTNAME, g_LicenceProfile.REGISTRANTEMAIL, g_ClientServerDB, "")
                    If sMsg = "Timeout" Then
                        Me.UpdateWaitControl("")
                        Throw New System.Exception(sMsg)
                    End If
                    Me.UpdateWaitControl("ACTIVATED")
                End If
                Me.UpdateWaitControl("Activation as trial")

                ' Swaps Cancel for a Continue button, so the trial user leaves through the OK
                ' handler, which records DialogResult.OK.
                Me.OK_Button.Text = "Continue"
                Me.OK_Button.Visible = True
                Me.Cancel_Button.Visible = False
                g_bIsActivated = True
                Dim nResp As MsgBoxResult = MsgBox("This application is in trial mode.  Click Continue to use for 7 days", MsgBoxStyle.Information, "Activated for trial")
                Return g_bIsActivated
            End If

            If sMsg = "NONE" Then
                g_bIsActivated = False
                Dim nResp As MsgBoxResult = MsgBox("This application is awaiting activation." & vbCrLf & _
                                               "To activate it, you will need to enter your licence name, your e-mail address and your licence keys.", MsgBoxStyle.Information, "Activation First time")
            End If
            Return g_bIsActivated
        Catch ex As Exception
            Dim nResp As MsgBoxResult = MsgBox("Error while checking licence - " & ex.Message)
            Return g_bIsActivated
        End Try
    End Function


    Private Function ValidateEntry() As Boolean
        ' Check minimum


        If txtRegistrantName.Text = "" Then
            Dim nResp As MsgBoxResult = MsgBox("No licence holder's name specified")
            Return False
        End If

        If txtRegistrantName.Text.Length < 4 Then
            Dim nResp As MsgBoxResult = MsgBox("Licence holder's name must be at least 4 characters long")
            Return False
        End If

        If txtRegistrantEmail.Text = "" Then
            Dim nResp As MsgBoxResult = MsgBox("No licence holder's e-mail specified")
            Return False
        End If

        If txtRegistrantEmail.Text.Length < 7 Then
            Dim nResp As MsgBoxResult = MsgBox("Invalid licence holder's e-mail specified")
            Return False
        End If



        If txtKey1.Text = "" Then
            Dim nResp As MsgBoxResult = MsgBox("Enter a least the first part of the licence key")
            Return False
        End If

        If txtKey2.Text = "" Then
            Dim nResp As MsgBoxResult = MsgBox("Enter a least the first 2 parts of the licence key")
            Return False
        End If

        If txtKey3.Text = "" Then
            Dim nResp As MsgBoxResult = MsgBox("Enter the full licence key")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs validation and activation while the progress group is visible, and the Finally hides it
    ''' on every exit, including the early Exit Sub for a bad e-mail. Profile fields are copied from
    ''' the text boxes before any server call, so they keep the entered values even when activation
    ''' later fails.
    ''' </summary>
    Private Sub LicenceActivate()
        Dim sResults As String = ""

        Try
            Me.GroupValBar.Visible = True

            Call UpdateWaitControl("Checking licence data")
            ' The client could activate by answering all questions
            If Me.ValidateEntry Then
                ' Get the filled in values
                If Not ValidateEml(Me.txtRegistrantEmail.Text) Then
                    ' Invalid email address
                    Me.txtRegistrantEmail.Focus()
                    ' Marks the e-mail box red and shows the first IconImageList image. Nothing in
                    ' this form resets that colour, so it stays red on later attempts.
                    Me.txtRegistrantEmail.SelectAll()
                    Me.txtRegistrantEmail.BackColor = Color.Red
                    Me.PictureBoxRE.Image = IconImageList.Images(0)
                    Exit Sub
                Else
                    ' We should have all values
                    With g_LicenceProfile
                        .REGISTRANTNAME = Me.txtRegistrantName.Text
                        .REGISTRANTEMAIL = Me.txtRegistrantEmail.Text
                        .LICENCEPARTONE = Me.txtKey1.Text
                        .LICENCEPARTTWO = Me.txtKey2.Text
                        .LICENCEPARTTHREE = Me.txtKey3.Text
                    End With
                    Call UpdateWaitControl("Get licence data from server ...")

                    ' The trial check runs first on the shared g_LicenceDialog instance and then
                    ' on this form. The licence lookups below happen only when both return True,
                    ' and each check can raise its own message boxes and server requests.
                    If Not g_LicenceDialog Is Nothing Then
                        If g_LicenceDialog.CheckForTrial Then
                            Call UpdateWaitControl("Installing full licence...")
                            If Me.CheckForTrial Then

                                Try
                                    sResults = ""
                                    ' Connection "1" is tried first, and "2" only when the first
                                    ' reply is a timeout or cannot-connect. When both fail, the
                                    ' exception goes to the inner Catch, which shows the message
                                    ' and leaves the profile fields untouched.
                                    sResults = g_Lic.CheckConection("1").ToString
                                    If sResults = "Timeout" Or LCase(sResults) = "cannot connect" Then
                                        sResults = ""
                                        sResults = g_Lic.CheckConection("2").ToString
                                        If sResults = "Timeout" Or LCase(sResults) = "cannot connect" Then
                                            Call UpdateWaitControl("")
                                            Throw New System.Exception(sResults)
                                        End If
                                    End If
                                    ' Each server lookup has its own empty Catch. A failing lookup
                                    ' leaves its profile field unchanged and the later lookups
                                    ' still run.
                                    Try
                                        g_LicenceProfile.LICENCEDOCUMENTTYPE = g_Lic.ClientNumberOfDocTypes(g_LicenceProfile.PRODUCTNAME, g_LicenceProfile.REGISTRANTNAME, g_LicenceProfile.REGISTRANTEMAIL, g_ClientServerDB, "").ToString
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        g_LicenceProfile.NUMBEROFLICENCE = g_Lic.ClientNumberOfLicence(g_LicenceProfile.PRODUCTNAME, g_LicenceProfile.REGISTRANTNAME, g_LicenceProfile.REGISTRANTEMAIL, g_ClientServerDB, "").ToString
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' Convert.ToBoolean accepts only "True" or "False" text,
                                        ' ignoring case and surrounding whitespace. Any other
                                        ' reply throws, is swallowed, and leaves ISTERMINALSERVER
                                        ' at its previous value.
                                        g_LicenceProfile.ISTERMINALSERVER = Convert.ToBoolean(g_Lic.ClientIsTerminal(g_LicenceProfile.PRODUCTNAME, g_LicenceProfile.REGISTRANTNAME, g_LicenceProfile.REGISTRANTEMAIL, g_ClientServerDB, "").ToString)
                                    Catch ex As Exception
                                    End Try


                                Catch ex As Exception
                                    MsgBox(ex.Message)

                                End Try

                            End If


                        End If

                    End If


                End If
            End If
        Catch ex As Exception
            Dim nResp As MsgBoxResult = MsgBox(ex.Message)
        Finally
            Me.GroupValBar.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Refresh repaints the label at once. Otherwise the blocking server calls in the caller would
    ''' keep each status from showing until the handler returns.
    ''' </summary>
    Private Sub UpdateWaitControl(ByVal sMsg As String)
        Me.lblValidate.Text = sMsg
        Me.lblValidate.Refresh()

    End Sub
    ''' <summary>
    ''' Resets the buttons to their pre-validation state and activates only when g_bIsLicensed is
    ''' False. When it is True, the click just hides OK and shows Cancel.
    ''' </summary>
    Private Sub btnGoValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoValidate.Click
        Me.OK_Button.Text = "OK"
        Me.OK_Button.Visible = False

        Me.Cancel_Button.Visible = True
        If Not g_bIsLicensed Then
            Call LicenceActivate()
        End If


    End Sub

    ''' <summary>
    ''' Handles TextBox1 and compares its text with sColString on every change. A length mismatch
    ''' turns the box red before any trimming. When lengths match, the trimmed values decide, so
    ''' "abc " against " abc" counts as a match.
    ''' </summary>
    Private Sub txtKey3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' check that text = sColString
        If Len(Me.TextBox1.Text) <> Len(sColString) Then
            Me.TextBox1.BackColor = Color.Red
        Else
            If Trim(Me.TextBox1.Text) <> Trim(sColString) Then
                Me.TextBox1.BackColor = Color.Red
            Else
                Me.TextBox1.BackColor = Color.White
                ' On a match the trimmed text is stored in TODAYRUNASTRIAL and g_bIsActivated is
                ' set. OK becomes visible so the user can close with DialogResult.OK.
                g_LicenceProfile.TODAYRUNASTRIAL = Trim(Me.TextBox1.Text)

                Me.OK_Button.Text = "OK"
                Me.OK_Button.Visible = True
                Me.Cancel_Button.Visible = False
                g_bIsActivated = True
            End If

        End If


    End Sub


End Class
End Namespace
