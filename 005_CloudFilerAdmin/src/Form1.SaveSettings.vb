#Region "Imports"

Imports System
Imports System.IO
Imports System.IO.Directory
Imports JetOleDb
Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Imports CFQueryString
Imports DirectoryStructure
Imports CFGlobalVariables
Imports CFBatchAndDocType
Imports Microsoft.Win32.Registry
Imports CFDirectoryStructure
Imports CFAddRecordMain.DirectoryStructure
Imports Microsoft.SharePoint.Client
Imports System.Security
Imports APIServices.APIService
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports CloudFilerLicenseService
#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Save System Settings"
    ''' <summary>
    ''' Writes every setting on the form into the configuration database. System-wide values go into
    ''' headerTable/valueTable, keyed by setting name. Per-user values go into sUserTable, keyed by
    ''' Windows user and option name. An existing value is updated, and a missing one is added. Any
    ''' error is shown in a message box and ends the save; the connection is always closed and the
    ''' status label hidden.
    ''' </summary>
    Private Sub SaveSystemSetting()
        ' The Jet 4.0 OLE DB provider exists only for 32-bit processes, so this connection can
        ' only open when the tool runs as 32-bit.
        Dim oSystemSettingC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _sConfigDBFullpath & "; Persist Security Info=False")
        ' No parameters are ever added to this command, so every value reaches Jet as quoted text
        ' inside CommandText. The same command object serves the whole save. Only its CommandText
        ' changes between statements, so a statement carries nothing over from the one before it
        ' except the open connection. Adding a parameter to any one statement would leave it on
        ' the command for every statement that follows.
        Dim oSystemSettingCmd As New OleDbCommand
        ' Used by a missing-value branch to record whether the setting's name row already exists
        ' in headerTable. That decides whether a header row must be inserted before the value row.
        ' In the per-user part further down, the same flag is reused with a different meaning: it
        ' records that this Windows user already has a row for the one option being checked.
        Dim bIDColumnExsist As Boolean = False
        ' In the system-settings blocks this is True when a value row already hangs off the
        ' setting's header ID, which chooses UPDATE over INSERT. In the per-user part it is reused
        ' once more. There it records whether the Windows user has any row in sUserTable at all,
        ' and that choice decides which of the two per-user paths runs.
        Dim bExsisting As Boolean = False
        ' Each reader only answers yes or no. The lookups select the constant 1, so no column is
        ' ever read. A single Read that returns True is all the code needs, and the reader is
        ' closed straight afterwards so the shared command can run again.
        Dim reader As OleDbDataReader
        ' The empty starting value tells the client-list loop which item is first.
        Dim clientList As String = ""
        ' Set only on the update path for TableView. The insert path reads ComboBoxTableViews.Text
        ' directly, so both paths store the same text.
        Dim sTableView As String


        ' No transaction wraps these statements. Each ExecuteNonQuery is committed on its own, so
        ' an exception partway through leaves the earlier settings saved and the later ones
        ' unchanged.
        Try
            ' With no integration type chosen, nothing is saved and no message is shown. The
            ' Finally block still runs and closes a connection that was never opened, which
            ' OleDbConnection allows.
            If cbxIntegrationType.SelectedItem Is Nothing Then
                Exit Sub
            End If

            ' Spaces are removed and the text lowercased before comparing, so "Directory
            ' Structure" in any capitals matches "directorystructure". Only an empty path is
            ' refused; a path of spaces passes.
            If LCase(Replace(cbxIntegrationType.SelectedItem, " ", "")) = "directorystructure" AndAlso txtDirectoryStrucPath.Text = "" Then
                ' This check runs before the connection is opened, so a refusal here writes
                ' nothing at all, not even settings unrelated to the directory-structure type. The
                ' user can pick a path and save again without any partial update having taken
                ' place.
                MsgBox("Please select Client Folder Path", MsgBoxStyle.Critical, "Client Folder path Missing")
                Exit Sub
            End If


            ' The integration type is read only after both checks above have passed.
            Dim sCBIntegrationType As String = cbxIntegrationType.SelectedItem.ToString()

            ' One connection and one command serve every statement below. Each reader is closed
            ' before the command is run again, because the connection will not run another command
            ' while a reader is still open.
            oSystemSettingC.Open()
            ' If _sConfigDBFullpath does not lead to a database the Jet provider can open, Open
            ' throws. The Catch then shows the message before any statement has run, so nothing is
            ' written.
            oSystemSettingCmd.Connection = oSystemSettingC

            ' Settings are kept as name/value pairs. headerTable holds each setting name with its
            ' ID, and valueTable holds [headerId] and [value]. The subquery finds the ID by name
            ' without regard to case. It must return at most one ID, because Jet rejects a scalar
            ' subquery that yields more than one record. If the header row is missing, the
            ' subquery gives Null and no value row matches.
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('Integrations'))"
            ' Read returning True means at least one value row carries the Integrations header ID.
            ' Two such rows still count as one existing setting. The UPDATE below then rewrites
            ' both of them, because its WHERE matches on header ID alone.
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' Single quotes are doubled so the text stays inside its SQL literal. For example,
                ' Bob's folder is written as 'Bob''s folder'. No space is needed before WHERE,
                ' because the closing quote already ends the literal.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(sCBIntegrationType, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('Integrations'))"
                ' The affected-row count is ignored here. The SELECT just above already found a
                ' matching row, so the UPDATE is expected to touch at least one.
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                ' Unlike the settings further down, this block never creates the 'Integrations'
                ' header row. If that row is missing, the INSERT...SELECT finds no ID, inserts
                ' zero rows and raises no error, so the integration type is not stored.
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(sCBIntegrationType, "'", "''") + "' FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('Integrations')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            ' Reset before the next lookup. Otherwise a True left over from the Integrations check
            ' would send AlwaysShowFiles down the UPDATE path even when it has no value row, and
            ' its UPDATE would then change nothing.
            bExsisting = False
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('AlwaysShowFiles'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' CheckState.ToString stores the enum name, "Checked", "Unchecked" or
                ' "Indeterminate", not a number. Code that reads AlwaysShowFiles, OverrideNoPrompt
                ' or AlwaysShowFamilyGroup must compare against these names.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + chkAlwaysShowFile.CheckState.ToString + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('AlwaysShowFiles'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                ' Like the Integrations insert, this one needs an AlwaysShowFiles header row
                ' already in headerTable. The same holds for OverrideNoPrompt,
                ' AlwaysShowFamilyGroup, DefaultCloudView and DefaultIntegrationView below. None
                ' of these blocks creates its header row, so on a database without those rows the
                ' INSERT adds nothing and raises no error.
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + chkAlwaysShowFile.CheckState.ToString + "' FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('AlwaysShowFiles')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bExsisting = False
            ' LCASE on both sides means a header stored as overridenoprompt or OVERRIDENOPROMPT is
            ' found the same way. This matches LoadSystemSetting, which lower-cases each header
            ' before its Select Case, so the capitals used in headerTable do not matter to either
            ' method.
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('OverrideNoPrompt'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + chkOverrideNoPrompt.CheckState.ToString + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('OverrideNoPrompt'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + chkOverrideNoPrompt.CheckState.ToString + "' FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('OverrideNoPrompt')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bExsisting = False
            ' The setting is named AlwaysShowFamilyGroup, but its value comes from
            ' chkShowParentGroup. LoadSystemSetting maps the alwaysshowfamilygroup header back to
            ' that same check box. Renaming either the header or the control therefore means
            ' changing both methods together.
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('AlwaysShowFamilyGroup'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + chkShowParentGroup.CheckState.ToString + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('AlwaysShowFamilyGroup'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + chkShowParentGroup.CheckState.ToString + "' FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('AlwaysShowFamilyGroup')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bExsisting = False
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('DefaultCloudView'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' CStr turns the selected item into its text. LoadSystemSetting puts this text
                ' back through SelectedItem, so on the next load it selects an entry only if it
                ' equals one of cbCloudDefaultView's items.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(CStr(cbCloudDefaultView.SelectedItem), "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('DefaultCloudView'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                ' The INSERT...SELECT adds one value row for each header row that matches. With a
                ' single DefaultCloudView header it adds exactly one row, and from the next save
                ' on the lookup above finds that row and the UPDATE path runs instead.
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(CStr(cbCloudDefaultView.SelectedItem), "'", "''") + "' FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('DefaultCloudView')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bExsisting = False
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('DefaultIntegrationView'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' Same round trip as DefaultCloudView, for cbIntegrationDefaultView. The stored
                ' text is put back through SelectedItem on load, so it must equal a list item to
                ' be selected again.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(CStr(cbIntegrationDefaultView.SelectedItem), "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('DefaultIntegrationView'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(CStr(cbIntegrationDefaultView.SelectedItem), "'", "''") + "' FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('DefaultIntegrationView')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bExsisting = False
            ' This lookup reads headerTable itself, not valueTable. The rename below works on the
            ' header name whether or not a value was ever stored under it, so only the header's
            ' existence matters here.
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('NimbusURL')"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            ' The legacy header name 'NimbusURL' becomes 'PortalURL' before the PortalURL value is
            ' looked up. The header ID does not change, so value rows saved under the old name now
            ' count as the PortalURL value and get updated instead of duplicated. If a 'PortalURL'
            ' header row already exists as well, the rename leaves two header rows with that name.
            If bExsisting = True Then
                ' Renaming the header keeps its ID, so no value row has to move.
                oSystemSettingCmd.CommandText = "UPDATE [" & headerTable & "] SET [value]='PortalURL' WHERE LCASE([" & headerTable & "].[value])=LCASE('NimbusURL')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bExsisting = False
            ' From PortalURL onward, each block differs from the six above. When no value row is
            ' found, it also checks for the header row and creates it if needed, so these settings
            ' can be saved into a header table that does not yet list them.
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('PortalURL'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' LoadSystemSetting fills txtPortalURL from either a nimbusurl or a portalurl row.
                ' After the rename above, only the portalurl name remains, so the value row
                ' written here is what the next load shows.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(txtPortalURL.Text, "'", "''") + "' WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('PortalURL'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                ' No value row exists yet, so make sure the header row exists before the value row
                ' is added. The INSERT...SELECT below takes its headerId from the header table, so
                ' the order matters. Without the header row, that insert would add nothing.
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('PortalURL')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()
                If bIDColumnExsist = False Then
                    ' Only the setting name is supplied here. The table must fill in [ID] itself,
                    ' because the next statement reads that ID back by name.
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('PortalURL')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If


                ' If the header lookup finds no row, this inserts zero rows and raises no error.
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(txtPortalURL.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('PortalURL')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            ' The two flags are shared by every block in this method. Each block must start from
            ' False: a stale True in bIDColumnExsist would skip creating a missing header row, and
            ' then the value insert would add nothing.
            bIDColumnExsist = False
            bExsisting = False

            'DSN
            If Not cbxDsnName.SelectedItem Is Nothing Then
                ' This whole group, from DSN through useCFPath (DSN login, DSN password, table
                ' view, client list and useCFPath), runs only when a DSN is selected. With no DSN,
                ' the values already stored for these settings are left as they were.
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "]WHERE LCASE([" & headerTable & "].[value])=LCASE('DSN'))"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bExsisting = True
                End If
                reader.Close()

                If bExsisting = True Then
                    ' The outer If has already ruled out Nothing, so ToString is called on a real
                    ' item and its text is stored, with any quotes doubled.
                    oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(cbxDsnName.SelectedItem.ToString(), "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSN'))"
                    oSystemSettingCmd.ExecuteNonQuery()
                Else
                    oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSN')"
                    reader = oSystemSettingCmd.ExecuteReader
                    If reader.Read Then
                        bIDColumnExsist = True
                    End If
                    reader.Close()

                    If bIDColumnExsist = False Then
                        oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('DSN')"
                        oSystemSettingCmd.ExecuteNonQuery()
                    End If
                    oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(cbxDsnName.SelectedItem.ToString(), "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSN')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                ' Both flags go back to False before DSNLogin, because the DSN block may have left
                ' either one set to True.
                bIDColumnExsist = False
                bExsisting = False
                'DSN Connection string Login

                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSNLogin'))"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bExsisting = True
                End If
                reader.Close()

                If bExsisting = True Then
                    ' DSNLogin is stored from the text box as typed. LoadSystemSetting reads it
                    ' back with CStr and passes it, together with the DSN name and password, to
                    ' TestDSNConnection before it restores the table view.
                    oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(txtDsnLogin.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSNLogin'))"
                    oSystemSettingCmd.ExecuteNonQuery()
                Else
                    oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSNLogin')"
                    reader = oSystemSettingCmd.ExecuteReader
                    If reader.Read Then
                        bIDColumnExsist = True
                    End If
                    reader.Close()

                    If bIDColumnExsist = False Then
                        oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('DSNLogin')"
                        oSystemSettingCmd.ExecuteNonQuery()
                    End If
                    oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(txtDsnLogin.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSNLogin')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If


                bIDColumnExsist = False
                bExsisting = False
                'DSN Connection string

                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSNPassword'))"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bExsisting = True
                End If
                reader.Close()

                If bExsisting = True Then
                    ' Unlike scmpassword, sppassword and filesitepassword, the DSN password is not
                    ' passed through EncodeText. LoadSystemSetting does not call DecodeText for it
                    ' either, so the stored text is the typed password with only its quotes
                    ' doubled.
                    oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(txtDsnPassword.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSNPassword'))"
                    oSystemSettingCmd.ExecuteNonQuery()
                Else
                    oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSNPassword')"
                    reader = oSystemSettingCmd.ExecuteReader
                    If reader.Read Then
                        bIDColumnExsist = True
                    End If
                    reader.Close()

                    If bIDColumnExsist = False Then
                        oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('DSNPassword')"
                        oSystemSettingCmd.ExecuteNonQuery()
                    End If
                    oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(txtDsnPassword.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('DSNPassword')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                bIDColumnExsist = False
                bExsisting = False

                ' TableView is saved whether or not the DSN details can connect. The connection
                ' test happens only when LoadSystemSetting reaches the tableview row, and a failed
                ' test there stops that load.
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('TableView'))"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bExsisting = True
                End If
                reader.Close()

                If bExsisting = True Then
                    ' Text returns whatever the combo box shows, including typed text that matches
                    ' no list item.
                    sTableView = ComboBoxTableViews.Text

                    oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(sTableView, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('TableView'))"
                    oSystemSettingCmd.ExecuteNonQuery()
                Else
                    oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('TableView')"
                    reader = oSystemSettingCmd.ExecuteReader
                    If reader.Read Then
                        bIDColumnExsist = True
                    End If
                    reader.Close()

                    If bIDColumnExsist = False Then
                        oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('TableView')"
                        oSystemSettingCmd.ExecuteNonQuery()
                    End If
                    oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(ComboBoxTableViews.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('TableView')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                bIDColumnExsist = False
                bExsisting = False

                '' now the client list
                For Each item As String In ListBoxClientList.Items
                    ' Items are stripped of any square brackets, wrapped in brackets and joined
                    ' with commas. For example, the items North, [South] and East give
                    ' "[North],[South],[East]". Removing the inner brackets stops a name from
                    ' ending its own entry early, but commas inside a name are kept. An empty list
                    ' stores an empty string, which replaces any earlier list.
                    If clientList = "" Then
                        ' LoadSystemSetting splits this text on commas and keeps the brackets, so
                        ' a saved "[North],[South]" reloads as the items "[North]" and "[South]".
                        ' Saving those again strips the brackets and adds them back, which gives
                        ' the same "[North],[South]". Repeated load and save cycles therefore do
                        ' not nest brackets.
                        clientList = "[" & Replace(Replace(item, "[", ""), "]", "") & "]"
                    Else
                        clientList = clientList & ",[" & Replace(Replace(item, "[", ""), "]", "") & "]"
                    End If
                Next


                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('ClientList'))"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bExsisting = True
                End If
                reader.Close()

                If bExsisting = True Then
                    oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(clientList, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('ClientList'))"
                    oSystemSettingCmd.ExecuteNonQuery()
                Else
                    oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('ClientList')"
                    reader = oSystemSettingCmd.ExecuteReader
                    If reader.Read Then
                        bIDColumnExsist = True
                    End If
                    reader.Close()

                    If bIDColumnExsist = False Then
                        oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('ClientList')"
                        oSystemSettingCmd.ExecuteNonQuery()
                    End If
                    oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(clientList, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('ClientList')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                bIDColumnExsist = False
                bExsisting = False

                'UseCFPath Connected to the SCM 
                If CheckBoxUseCFPath.CheckState = CheckState.Checked Then
                    ' iUseCFPath mirrors the check box only at save time. LoadSystemSetting sets
                    ' CheckBoxUseCFPath from the stored value but does not set this field.
                    iUseCFPath = 1
                Else
                    iUseCFPath = 0
                End If

                ' The header is written as useCFPath, and LoadSystemSetting looks for usecfpath.
                ' Both sides compare in lower case, so the mixed capitals do not break the match.
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('useCFPath'))"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bExsisting = True
                End If
                reader.Close()

                If bExsisting = True Then
                    ' Integer flags are stored as the text '1' or '0'. An indeterminate check box
                    ' counts as 0.
                    oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" & iUseCFPath & "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('useCFPath'))"
                    oSystemSettingCmd.ExecuteNonQuery()
                Else
                    oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('useCFPath')"
                    reader = oSystemSettingCmd.ExecuteReader
                    If reader.Read Then
                        bIDColumnExsist = True
                    End If
                    reader.Close()

                    If bIDColumnExsist = False Then
                        oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('useCFPath')"
                        oSystemSettingCmd.ExecuteNonQuery()
                    End If
                    oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" & iUseCFPath & "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('useCFPath')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                bIDColumnExsist = False
                bExsisting = False

            End If


            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('fsserver'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' The file store settings are saved whatever the integration type and whether or
                ' not a DSN is chosen.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(TextBoxFileStoreServer.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('fsserver'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('fsserver')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('fsserver')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(TextBoxFileStoreServer.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('fsserver')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            ' LoadSystemSetting enables GroupBoxFileStore only when both fsserver and fslocation
            ' load as non-empty text. Saving an empty location here therefore disables that group
            ' the next time the settings are loaded.
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('fslocation'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(TextBoxFileStoreLocation.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('fslocation'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('fslocation')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('fslocation')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(TextBoxFileStoreLocation.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('fslocation')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            ' iUseSCM is set here, just before it is written, as '1' when checked and '0'
            ' otherwise.
            If CheckBoxUseSCM.CheckState = CheckState.Checked Then
                ' Recomputed from the check box on each save, so the stored flag follows the form
                ' even if iUseSCM still holds a value from an earlier load.
                iUseSCM = 1
            Else
                iUseSCM = 0
            End If

            'UseSCM 
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('usescm'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" & iUseSCM & "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('usescm'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('usescm')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('usescm')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" & iUseSCM & "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('usescm')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False


            'SCMURI
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmuri'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(TextBoxSCMURL.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmuri'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmuri')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('scmuri')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(TextBoxSCMURL.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmuri')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'SCM Username
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmusername'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(TextBoxSCMUsername.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmusername'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmusername')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('scmusername')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(TextBoxSCMUsername.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmusername')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'SCM Password
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmpassword'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' The stored value is what EncodeText returns, not the typed text. Quote doubling
                ' is applied after encoding, so any quotes in the encoded result are escaped as
                ' well. Code that reads scmpassword must undo EncodeText.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(EncodeText(TextBoxSCMPassword.Text), "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmpassword'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmpassword')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('scmpassword')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(EncodeText(TextBoxSCMPassword.Text), "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmpassword')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'SCM Notification

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmnotification'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' sNofification is put into the literal without doubling its quotes, so its value
                ' must not contain a single quote. Otherwise the statement fails and the catch
                ' stops the rest of the save.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" & sNofification & "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmnotification'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmnotification')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('scmnotification')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" & sNofification & "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('scmnotification')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            ' iUseSP is stored as usemssp, with the same rule: '1' when checked, '0' otherwise.
            If CheckBoxUseSP.CheckState = CheckState.Checked Then
                iUseSP = 1
            Else
                iUseSP = 0
            End If


            'UseSP 
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('usemssp'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" & iUseSP & "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('usemssp'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('usemssp')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('usemssp')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" & iUseSP & "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('usemssp')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'SharePoint Path
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spuri'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(TextBoxSiteURI.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spuri'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spuri')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('spuri')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(TextBoxSiteURI.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spuri')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'Sharepoint Username
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spusername'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(TextBoxSPUsername.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spusername'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spusername')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('spusername')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(TextBoxSPUsername.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spusername')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'SharePoint Password
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('sppassword'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' As with scmpassword, the stored value is EncodeText's result with its quotes
                ' doubled.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(EncodeText(TextBoxSPPassword.Text), "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('sppassword'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('sppassword')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('sppassword')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(EncodeText(TextBoxSPPassword.Text), "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('sppassword')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If


            bIDColumnExsist = False
            bExsisting = False


            'SharePoint use spcustomroot folder
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spcustomrootfolder'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(TextBoxUseSPCustomFolder.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spcustomrootfolder'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spcustomrootfolder')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('spcustomrootfolder')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(TextBoxUseSPCustomFolder.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spcustomrootfolder')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'SharePoint use spcustomroot folder check
            Dim iCheck As Integer = 0
            ' iCheck starts at 0, so an indeterminate check box is stored as "0", the same as
            ' unchecked.
            If CheckBoxSPUseCustomRootFolder.CheckState = CheckState.Checked Then
                ' A local holds the flag. The iUseSPCustomFolder field that LoadSystemSetting sets
                ' is neither read nor changed by the save.
                iCheck = 1
            ElseIf CheckBoxSPUseCustomRootFolder.CheckState = CheckState.Unchecked Then
                iCheck = 0
            End If

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spcustomrootfoldercheck'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" & iCheck & "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spcustomrootfoldercheck'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spcustomrootfoldercheck')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('spcustomrootfoldercheck')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" & iCheck & "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('spcustomrootfoldercheck')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False


            'SharePoint Root folder
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('sprootfolder'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(TextBoxSPRootFolder.Text, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('sprootfolder'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('sprootfolder')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('sprootfolder')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(TextBoxSPRootFolder.Text, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('sprootfolder')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False


            ''''''''''''''.NET File Site
            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesiteenable'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' bUseInterwoven is joined with &, so the stored text is "True" or "False", not
                ' 1/0. Readers of filesiteenable must expect those words.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" & bUseInterwoven & "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesiteenable'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesiteenable')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('filesiteenable')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" & bUseInterwoven & "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesiteenable')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'File Store Servername

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesiteserver'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' The file-site server, database, login, password and custom values come from
                ' fields, not from form controls. Whatever those fields hold when this runs is
                ' what gets saved.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(sFileSiteServer, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesiteserver'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesiteserver')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('filesiteserver')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(sFileSiteServer, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesiteserver')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'File Store Database

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitedatabase'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(sFileSiteDatabase, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitedatabase'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitedatabase')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('filesitedatabase')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(sFileSiteDatabase, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitedatabase')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'File Store login

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitelogin'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(sFileSiteLogin, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitelogin'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitelogin')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('filesitelogin')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(sFileSiteLogin, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitelogin')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'File Store password

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitepassword'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' filesitepassword is also passed through EncodeText before it is stored.
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(EncodeText(sFileSitePassword), "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitepassword'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitepassword')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('filesitepassword')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(EncodeText(sFileSitePassword), "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitepassword')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If


            bIDColumnExsist = False
            bExsisting = False

            'File Store custom 1

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom1'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(sFileSiteCustom1, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom1'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom1')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('filesitecustom1')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(sFileSiteCustom1, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom1')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'File Store custom 2

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom2'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(sFileSiteCustom2, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom2'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom2')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('filesitecustom2')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(sFileSiteCustom2, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom2')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False

            'File Store custom 3

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & valueTable & "] WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom3'))"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                oSystemSettingCmd.CommandText = "UPDATE [" & valueTable & "] SET [value]='" + Replace(sFileSiteCustom3, "'", "''") + "'WHERE [headerId]=(SELECT [" & headerTable & "].[ID] FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom3'))"
                oSystemSettingCmd.ExecuteNonQuery()
            Else
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom3')"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & headerTable & " ([value]) VALUES ('filesitecustom3')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                oSystemSettingCmd.CommandText = "INSERT INTO [" & valueTable & "] ([headerId], [value]) SELECT [" & headerTable & "].[ID], '" + Replace(sFileSiteCustom3, "'", "''") + "' FROM [" & headerTable & "] WHERE LCASE([" & headerTable & "].[value])=LCASE('filesitecustom3')"
                oSystemSettingCmd.ExecuteNonQuery()
            End If

            bIDColumnExsist = False
            bExsisting = False
            '''''''''''''''''''''''''''.NET class

            oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([WinUser])=LCASE('" + Replace(sWindowsUserName, "'", "''") + "')"
            reader = oSystemSettingCmd.ExecuteReader
            If reader.Read Then
                bExsisting = True
            End If
            reader.Close()

            If bExsisting = True Then
                ' Used only for the legacy 'nimbus' check just below.
                Dim dExsiting As Boolean = False
                'add portal URL if needed
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([WinUser])=LCASE('" + Replace(sWindowsUserName, "'", "''") + "') AND [OptionHeader] ='nimbus'"
                reader = oSystemSettingCmd.ExecuteReader

                If reader.Read Then
                    dExsiting = True
                End If
                reader.Close()

                ' A leftover 'nimbus' row is renamed to 'portal' before the portal update below
                ' runs, so that update then overwrites it with txtPortalPath. Only the current
                ' Windows user's rows are renamed; other users keep 'nimbus' until their own
                ' settings are saved.
                If dExsiting = True Then
                    oSystemSettingCmd.CommandText = "UPDATE [" & sUserTable & "] SET [OptionHeader]='portal' WHERE LCASE([OptionHeader])=LCASE('nimbus') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                    ' ExecuteNonQuery returns how many rows the UPDATE changed. Comparing it with
                    ' 0 tells whether any 'nimbus' row for this user was renamed.
                    If oSystemSettingCmd.ExecuteNonQuery = 0 Then
                        ' This insert only runs if the rename touched no rows, even though one was
                        ' just found. Whatever it stores is replaced almost at once, because the
                        ' portal update further down sets every 'portal' row for this user.
                        oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('portal','" + Replace(txtMobileDevice.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                        oSystemSettingCmd.ExecuteNonQuery()
                    End If
                End If

                dExsiting = False

                'Mobile
                oSystemSettingCmd.CommandText = "UPDATE [" & sUserTable & "] SET [OptionValue]='" + Replace(txtMobileDevice.Text, "'", "''") + "' WHERE LCASE([OptionHeader])=LCASE('mobiledevice') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                If oSystemSettingCmd.ExecuteNonQuery = 0 Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('mobiledevice','" + Replace(txtMobileDevice.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                'PortalURL
                oSystemSettingCmd.CommandText = "UPDATE [" & sUserTable & "] SET [OptionValue]='" + Replace(txtPortalPath.Text, "'", "''") + "' WHERE LCASE([OptionHeader])=LCASE('portal') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                If oSystemSettingCmd.ExecuteNonQuery = 0 Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('portal','" + Replace(txtPortalPath.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                'SystemSetting
                oSystemSettingCmd.CommandText = "UPDATE [" & sUserTable & "] SET [OptionValue]='" + Replace(txtSystemSettings.Text, "'", "''") + "' WHERE LCASE([OptionHeader])=LCASE('systemsettings') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                If oSystemSettingCmd.ExecuteNonQuery = 0 Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('systemsettings','" + Replace(txtSystemSettings.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                'SmartPhone
                oSystemSettingCmd.CommandText = "UPDATE [" & sUserTable & "] SET [OptionValue]='" + Replace(txtSmartPhonePath.Text, "'", "''") + "' WHERE LCASE([OptionHeader])=LCASE('phonedevice') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                ' phonedevice is filled from txtSmartPhonePath, and LoadGeneralSetting maps
                ' phonedevice back to that same box.
                If oSystemSettingCmd.ExecuteNonQuery = 0 Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('phonedevice','" + Replace(txtSmartPhonePath.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                ''Client Folder
                oSystemSettingCmd.CommandText = "UPDATE [" & sUserTable & "] SET [OptionValue]='" + Replace(txtDirectoryStrucPath.Text, "'", "''") + "' WHERE LCASE([OptionHeader])=LCASE('clientfolder') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                ' clientfolder holds txtDirectoryStrucPath. The check at the top of the save
                ' refuses an empty path only for the directory-structure type, so for any other
                ' type an empty clientfolder can be written here.
                If oSystemSettingCmd.ExecuteNonQuery = 0 Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('clientfolder','" + Replace(txtDirectoryStrucPath.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                ''Use Client List
                oSystemSettingCmd.CommandText = "UPDATE [" & sUserTable & "] SET [OptionValue]='" & CheckBoxUseWithClientList.CheckState & "' WHERE LCASE([OptionHeader])=LCASE('UseClientList') AND [WinUser]='" & Replace(sWindowsUserName, "'", "''") & "'"
                If oSystemSettingCmd.ExecuteNonQuery = 0 Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('UseClientList','" & CheckBoxUseWithClientList.CheckState & "','" & Replace(sWindowsUserName, "'", "''") & "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

                ''Always Use Client List
                oSystemSettingCmd.CommandText = "UPDATE [" & sUserTable & "] SET [OptionValue]='" & CheckBoxAlwaysUseFolderList.CheckState & "' WHERE LCASE([OptionHeader])=LCASE('AlwaysUseFolderList') AND [WinUser]='" & Replace(sWindowsUserName, "'", "''") & "'"
                If oSystemSettingCmd.ExecuteNonQuery = 0 Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('AlwaysUseFolderList','" & CheckBoxAlwaysUseFolderList.CheckState & "','" & Replace(sWindowsUserName, "'", "''") & "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If

            Else
                ' Here the user has no rows yet, so each check finds nothing and all seven options
                ' are inserted with the current form values. No 'nimbus' rename is needed, because
                ' that row cannot exist for this user.
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([OptionHeader])=LCASE('mobiledevice') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then

                    ' Uses txtMobileDevice, the same control the update path stores, so a new user
                    ' and an existing user get the same mobiledevice value.
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('mobiledevice','" + Replace(txtMobileDevice.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()

                End If
                ' Reset after each option so the next option's check starts from False.
                bIDColumnExsist = False

                'PortalURL
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([OptionHeader])=LCASE('portal') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    ' A new user gets a 'portal' row straight away, and the legacy 'nimbus' name
                    ' is never written for them.
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('portal','" + Replace(txtPortalPath.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                bIDColumnExsist = False

                'SystemSetting
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([OptionHeader])=LCASE('systemsettings') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('systemsettings','" + Replace(txtSystemSettings.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                bIDColumnExsist = False

                'SmartPhone
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([OptionHeader])=LCASE('phonedevice') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('phonedevice','" + Replace(txtSmartPhonePath.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                bIDColumnExsist = False

                'client Folder
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([OptionHeader])=LCASE('clientfolder') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('clientfolder','" + Replace(txtDirectoryStrucPath.Text, "'", "''") + "','" + Replace(sWindowsUserName, "'", "''") + "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                bIDColumnExsist = False

                ''Use Client List
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([OptionHeader])=LCASE('UseClientList') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    ' Written as the CheckState number, as on the update path, so
                    ' LoadGeneralSetting's check for "1" works the same for new users.
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('UseClientList','" & CheckBoxUseWithClientList.CheckState & "','" & Replace(sWindowsUserName, "'", "''") & "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                bIDColumnExsist = False

                ''Always Use Client List
                oSystemSettingCmd.CommandText = "SELECT 1 FROM [" & sUserTable & "] WHERE LCASE([OptionHeader])=LCASE('AlwaysUseFolderList') AND [WinUser]='" + Replace(sWindowsUserName, "'", "''") + "'"
                reader = oSystemSettingCmd.ExecuteReader
                If reader.Read Then
                    bIDColumnExsist = True
                End If
                reader.Close()

                If bIDColumnExsist = False Then
                    oSystemSettingCmd.CommandText = "INSERT INTO " & sUserTable & " ([OptionHeader], [OptionValue], [WinUser]) VALUES ('AlwaysUseFolderList','" & CheckBoxAlwaysUseFolderList.CheckState & "','" & Replace(sWindowsUserName, "'", "''") & "')"
                    oSystemSettingCmd.ExecuteNonQuery()
                End If
                bIDColumnExsist = False

            End If
            bIDColumnExsist = False
            'End .net class


            Exit Sub

        Catch ex As Exception
            ' Only the exception message is shown. Statements that ran before the error remain
            ' saved.
            MsgBox(ex.Message)
        Finally
            ' The command is disposed and the connection closed on every exit path, including the
            ' early returns inside the Try.
            oSystemSettingCmd.Dispose()
            oSystemSettingC.Close()
            ' The status label is hidden on every exit, whether the save succeeded, returned early
            ' or failed.
            lblSystemSettingMessage.Visible = False
        End Try

    End Sub
#End Region


End Class
