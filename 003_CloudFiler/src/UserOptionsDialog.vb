''' <summary>
''' Lets the user enter and check credentials for the VALNEVIK document manager. The fields are
''' prefilled from _DM_USERNAME and _DM_PASSWORD on load. Both OK and Validate reject an empty
''' username and then call ValidateDocumentManagerUser. Only OK goes on to save the credentials
''' through SaveUserOptions and close with a DialogResult of OK. Validate only reports the outcome
''' in lblDMError.
''' </summary>
Public Class UserOptionsDialog


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The error label is hidden at the start of each attempt, so a message from an earlier
        ' click does not stay on screen.
        lblDMError.Text = "User do not have sufficient right in DM"
        lblDMError.Visible = False
        'validate that user has valid document manager username and password
        If txtValnevikUsername.Text = "" Then
            MsgBox("Please enter valid username for VALNEVIK DM", MsgBoxStyle.Critical, "Login error")
            Exit Sub
        End If
        ' An empty password is not rejected here and is passed on as typed.
        If ValidateDocumentManagerUser(txtValnevikUsername.Text, txtValnevikPassword.Text) Then
            'save to users DB
            Try
                SaveUserOptions(txtValnevikUsername.Text, txtValnevikPassword.Text, OPTIONTYPE.SECURITY, "")
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Catch ex As Exception
                ' If the save throws, the dialog stays open and DialogResult is left unset.
                MsgBox("can not save User Options")
            End Try
        Else
            'display error message
            lblDMError.Text = "User do not have sufficient right in DM"
            lblDMError.Visible = True
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtValnevikUsername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValnevikUsername.TextChanged
        ' The button follows the username field's text, but btnValidate_Click still checks for an
        ' empty name itself.
        If txtValnevikUsername.Text <> "" Then
            btnValidate.Enabled = True
        Else
            btnValidate.Enabled = False
        End If
    End Sub

    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        lblDMError.Text = "User do not have sufficient right in DM"
        lblDMError.Visible = False

        'validate that user has valid document manager username and password
        If txtValnevikUsername.Text = "" Then
            MsgBox("Please enter valid username for VALNEVIK DM", MsgBoxStyle.Critical, "Login error")
            Exit Sub
        End If
        If ValidateDocumentManagerUser(txtValnevikUsername.Text, txtValnevikPassword.Text) Then
            lblDMError.Text = "User have sufficient right in DM"
        Else
            'display error message
            lblDMError.Text = "User do not have sufficient right in DM"
        End If
        ' The label is shown whether validation passed or failed, with the matching text set
        ' above.
        lblDMError.Visible = True
    End Sub

    Private Sub UserOptionsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtValnevikUsername.Text = _DM_USERNAME
        txtValnevikPassword.Text = _DM_PASSWORD
    End Sub
End Class
