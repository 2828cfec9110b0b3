' Builds the local Jet configuration database and drives the client-list and integration settings
' on the admin form. CreateDatabase lays down the configuration tables and seed rows. The
' integration combo and checkbox handlers toggle dependent controls, guarded by the shared
' bMouseClicked flag so only user-initiated changes act. Many handlers set the shared bValueChange
' dirty flag. The DSN path runs TestDSNConnection, which sets oODBCTypeSelected from the driver
' name and fills the table list; a later table choice uses that type to pick the SQL or Jet/ACE
' field loader, whose fields the user adds to ListBoxClientList.
Imports System.Data.Odbc
Imports JetOleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates a new Jet database file at _sConfigDBFullpath, then creates and seeds the
    ''' configuration tables in one run over a single OleDb connection. Any failing step stops the
    ''' remaining steps, so an error part-way leaves the file holding only the tables and rows made
    ''' so far.
    ''' </summary>
    Private Sub CreateDatabase()
        Dim sDatabasePath As String = _sConfigDBFullpath
        Dim conn As New OleDbConnection("PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source =" & sDatabasePath)
        ' ADOX creates the empty database file itself, which plain OleDb cannot do. The connection
        ' above can only be opened once this file exists.
        Dim adoxCat As ADOX.Catalog = New ADOX.CatalogClass

        'Create a database and tables
        'Create new database
        Dim command As New OleDbCommand

        Try
            ' Catalog.Create raises an error if a file already exists at that path, so on an
            ' existing database none of the tables below are touched and the error text is shown
            ' instead.
            adoxCat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDatabasePath)
            adoxCat = Nothing

            'Create [Header] table
            command = New OleDbCommand("CREATE TABLE [" & headerTable & "] ([ID] COUNTER, [value] TEXT(255))", conn)
            ' The connection is opened only after the catalog has written the file. Opening it
            ' earlier would fail because there is no database to connect to yet.
            conn.Open()
            command.ExecuteNonQuery()

            'Add header root ID to Header tbl
            command = New OleDbCommand("INSERT INTO [" & headerTable & "] ([value]) VALUES ('Integrations')", conn)
            ' COUNTER is Jet's auto-increment type, so on this freshly created table the root
            ' 'Integrations' row receives ID 1.
            command.ExecuteNonQuery()

            'Retrieve Integrations ID
            command = New OleDbCommand("SELECT ID FROM " & headerTable & " WHERE [value]='Integrations'", conn)

            ' Reads back the COUNTER value assigned to the root row rather than assuming it.
            Dim readId As OleDbDataReader = command.ExecuteReader()
            Dim integIDstr As Integer
            If readId.Read Then
                integIDstr = CInt(readId.Item(0))
            End If
            ' The reader has to be closed before the next command runs, because an OleDb
            ' connection cannot execute another command while a data reader is still open on it.
            readId.Close()

            'Add Default headers
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('AlwaysShowFiles')", conn)
            ' The default header names are inserted one row at a time in this order. On a new
            ' table they therefore take IDs 2 through 11, from AlwaysShowFiles through useCFPath.
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('OverrideNoPrompt')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('AlwaysShowFamilyGroup')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('DefaultCloudView')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('DefaultIntegrationView')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('PortalURL')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('DSN')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('DSNLogin')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('DSNPassword')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO " & headerTable & " ([value]) VALUES ('useCFPath')", conn)
            command.ExecuteNonQuery()

            'Create [IntegrationsType] table
            command = New OleDbCommand("CREATE TABLE [IntegrationsType] ([ID] COUNTER, [InterType] TEXT(255))", conn)
            ' The five module strings inserted below are the same literals the integration combo
            ' handlers switch on. A spelling change here has to be matched in those Case labels.
            command.ExecuteNonQuery()

            'Add default modules
            command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('Directory Structure')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('VALNEVIK_DM')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('Interwoven')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('HandiSoft')", conn)
            command.ExecuteNonQuery()
            command = New OleDbCommand("INSERT INTO IntegrationsType (InterType) VALUES ('Topdocs')", conn)
            command.ExecuteNonQuery()

            'Create [Value] table
            command = New OleDbCommand("CREATE TABLE [" & valueTable & "] ([ID] COUNTER, [headerId] int, [value] TEXT(255))", conn)
            ' headerId is declared as a plain int column. No key or relationship to the header
            ' table is created here.
            command.ExecuteNonQuery()

            'Create [OrgSecurity] table
            command = New OleDbCommand("CREATE TABLE [" & secTable & "] ([ID] COUNTER, [SecUser] TEXT(255), [SecPass] TEXT(255), [WinUser] TEXT(255))", conn)
            ' Security rows pair an application user and password with a Windows user name, all as
            ' 255-character text.
            command.ExecuteNonQuery()

            'Create [SecurityClientView] table  
            command = New OleDbCommand("CREATE TABLE [" & sUserTable & "] ([ID] COUNTER, [OptionHeader] TEXT(50), [OptionValue] TEXT(255), [WinUser] TEXT(100))", conn)
            ' OptionHeader is limited to 50 characters and WinUser to 100, narrower than the other
            ' text columns.
            command.ExecuteNonQuery()

            'Create [DataConnectionStrings] table
            command = New OleDbCommand("CREATE TABLE [" & sDataConnection & "] ([ID] COUNTER, [environment] TEXT(20), [dsn] TEXT(50), [dsnUsername] TEXT(255), [dsnPassword] TEXT(255))", conn)
            ' environment is limited to 20 characters and dsn to 50. Longer values will not fit
            ' these columns.
            command.ExecuteNonQuery()

        Catch ex As Exception
            ' Errors are only reported to the user, not rethrown, so a caller cannot tell from
            ' this method whether the database was built.
            MsgBox(ex.Message)
        Finally
            ' command always refers to an object, because it is created before the Try, so this
            ' Dispose cannot hit Nothing. Closing a connection that never opened does not raise an
            ' error.
            command.Dispose()
            conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' If 'CheckBox.CheckState' is 'Checked', return true.
    ''' If 'CheckBox.CheckState' is 'Unchecked', return false.
    ''' </summary>
    Private Function SwitchCheckBoxValue(ByVal inValue As String) As Boolean
        ' For any string other than the two CheckState names, it sets bValueChange and falls out
        ' of the function, which returns the Boolean default, False.
        Select Case inValue
            Case "Checked"
                Return True
            Case "Unchecked"
                Return False
            Case Else
                bValueChange = True
        End Select
    End Function
    ''' <summary>
    ''' Leaves the combo with the single item "None" and selects it. The selection change can raise
    ''' the combo's SelectedValueChanged handler, which only acts when bMouseClicked is set.
    ''' </summary>
    Private Sub ClearIntegrationType()
        cbxIntegrationType.Items.Clear()
        cbxIntegrationType.Items.Add("None")
        cbxIntegrationType.SelectedItem = "None"
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LaunchFolderPicker("Mobile Device Folder", "txtMobileDevice")
    End Sub
    ''' <summary>
    ''' Updates only the support label for the chosen module. Unlike the SelectedValueChanged
    ''' handler below, it does not enable or clear any of the dependent controls.
    ''' </summary>
    Private Sub cbxIntegrationType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        If bMouseClicked Then
            ' The label is preset to the default warning, so a selection that no case matches
            ' still shows that text once the label is made visible.
            lblModuleSupported.Text = INTEGRATIONDEFAULTWARNING

            Dim selectedValue As String = cbxIntegrationType.SelectedItem.ToString
            Select Case selectedValue
                Case "Directory Structure"
                    lblModuleSupported.Text = "DSN setup is optional for this module"
                    lblModuleSupported.Visible = True

                Case "VALNEVIK_DM"
                    lblModuleSupported.Text = "DSN setup is not required for this module"
                    lblModuleSupported.Visible = True

                Case "Interwoven"
                    lblModuleSupported.Text = INTEGRATIONDEFAULTWARNING
                    lblModuleSupported.Visible = True

                Case "HandiSoft"
                    lblModuleSupported.Text = "DSN setup is MANDATORY for this module"
                    lblModuleSupported.Visible = True

                Case "Topdocs"
                    lblModuleSupported.Text = "DSN setup is MANDATORY for this module"
                    lblModuleSupported.Visible = True

                Case Else
                    lblModuleSupported.Visible = True

            End Select
            bValueChange = True
            bMouseClicked = False
        End If
    End Sub
    ''' <summary>
    ''' Avoid MouseClick event gets fire when form setup
    ''' Declare bMouseClicked variable as True to allow MouseClick event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbxIntegrationType_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbxIntegrationType.MouseClick, cbxIntegrationType.MouseDown
        ' Wired to both MouseDown and MouseClick, so the flag is already set by the time the
        ' mouse-driven selection change is raised. Both selection handlers clear it again after
        ' one change.
        bMouseClicked = True
    End Sub
    Private Sub cbxIntegrationType_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cbxIntegrationType.SelectedValueChanged
        If bMouseClicked Then
            ' The label is preset to the default warning, so the Interwoven and Else branches,
            ' which never set Text, show that warning.
            lblModuleSupported.Text = INTEGRATIONDEFAULTWARNING

            Dim selectedValue As String = cbxIntegrationType.SelectedItem.ToString
            Select Case selectedValue
                Case "Directory Structure"
                    lblModuleSupported.Text = "DSN setup is optional for this module"
                    lblModuleSupported.Visible = True

                    ' The key, username, password and data-mapping controls are enabled only in
                    ' the Topdocs case further down. Every other case disables them.
                    TextBoxTopdocsKey.Enabled = False
                    TextBoxTopDocUsername.Enabled = False
                    TextBoxTopDocPassword.Enabled = False
                    ButtonDataMapping.Enabled = False

                    TextBoxFileStoreServer.Text = ""
                    TextBoxFileStoreLocation.Text = ""
                    GroupBoxFileStore.Enabled = False


                Case "VALNEVIK_DM"
                    lblModuleSupported.Text = "DSN setup is not required for this module"
                    lblModuleSupported.Visible = True

                    TextBoxTopdocsKey.Enabled = False
                    TextBoxTopDocUsername.Enabled = False
                    TextBoxTopDocPassword.Enabled = False
                    ButtonDataMapping.Enabled = False

                    ' Only VALNEVIK_DM refills the file store from the stored sFileServerName and
                    ' sFileServerLocation. Every other case blanks both boxes, so text typed there
                    ' is lost when the selection switches away.
                    TextBoxFileStoreServer.Text = sFileServerName
                    TextBoxFileStoreLocation.Text = sFileServerLocation

                    GroupBoxFileStore.Enabled = True

                Case "Interwoven"
                    lblModuleSupported.Visible = True

                    TextBoxTopdocsKey.Enabled = False
                    TextBoxTopDocUsername.Enabled = False
                    TextBoxTopDocPassword.Enabled = False
                    ButtonDataMapping.Enabled = False

                    TextBoxFileStoreServer.Text = ""
                    TextBoxFileStoreLocation.Text = ""
                    GroupBoxFileStore.Enabled = False

                Case "HandiSoft"
                    lblModuleSupported.Text = "DSN setup is MANDATORY for this module"
                    lblModuleSupported.Visible = True

                    TextBoxTopdocsKey.Enabled = False
                    TextBoxTopDocUsername.Enabled = False
                    TextBoxTopDocPassword.Enabled = False
                    ButtonDataMapping.Enabled = False

                    TextBoxFileStoreServer.Text = ""
                    TextBoxFileStoreLocation.Text = ""
                    GroupBoxFileStore.Enabled = False

                Case "Topdocs"
                    lblModuleSupported.Text = "DSN setup is MANDATORY for this module"

                    lblModuleSupported.Visible = True

                    TextBoxTopdocsKey.Enabled = True
                    TextBoxTopDocUsername.Enabled = True
                    TextBoxTopDocPassword.Enabled = True
                    ButtonDataMapping.Enabled = True

                    TextBoxFileStoreServer.Text = ""
                    TextBoxFileStoreLocation.Text = ""
                    GroupBoxFileStore.Enabled = False

                Case Else
                    lblModuleSupported.Visible = True

                    TextBoxTopdocsKey.Enabled = False
                    TextBoxTopDocUsername.Enabled = False
                    TextBoxTopDocPassword.Enabled = False
                    ButtonDataMapping.Enabled = False

                    TextBoxFileStoreServer.Text = ""
                    TextBoxFileStoreLocation.Text = ""
                    GroupBoxFileStore.Enabled = False

            End Select
            ' Marks the form as changed and consumes the click flag. A later programmatic
            ' selection therefore skips this handler until the user presses the combo again.
            bValueChange = True
            bMouseClicked = False
        End If
    End Sub

    Private Sub btnSmartPhonePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmartPhonePath.Click
        ' The second argument is passed as a control name string.
        LaunchFolderPicker("Smart Phone Folder", "txtSmartPhonePath")
    End Sub
    Private Sub txtSmartPhonePath_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSmartPhonePath.GotFocus
        ' Sets the dirty flag as soon as the box gains focus, so bValueChange can become True
        ' without any edit being made.
        bValueChange = True
    End Sub
    Private Sub txtSmartPhonePath_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSmartPhonePath.MouseClick
        bValueChange = True
    End Sub
    Private Sub ButtonClientFolder_Click(sender As System.Object, e As System.EventArgs) Handles ButtonClientFolder.Click
        LaunchFolderPicker("Client Folder", "txtDirectoryStrucPath")
    End Sub
    Private Sub PictureBoxHelpDatabase_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxHelpDatabase.MouseClick
        ' Chr(13) & Chr(10) is a CR+LF line break inside the tip text.
        sToolTipMessage = "Centralise configuration database path, this database contains required settings to run CloudFiler" & Chr(13) & Chr(10) &
            "Please only select the top level only"
        ' The width and height are used as the x and y offset relative to the picture box, which
        ' places the tip at its bottom-right corner. The tip is shown for 5000 ms.
        ToolTipHelp.Show(sToolTipMessage, PictureBoxHelpDatabase, PictureBoxHelpDatabase.Width, PictureBoxHelpDatabase.Height, 5000)
    End Sub
    Private Sub PictureBoxClientFolder_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxClientFolder.MouseClick
        sToolTipMessage = "Your firm Document Management repository path (Only works with Directory Structure Integrations)" & Chr(13) & Chr(10) &
            "Please only select the top level only"
        ToolTipHelp.Show(sToolTipMessage, PictureBoxClientFolder, PictureBoxClientFolder.Width, PictureBoxClientFolder.Height, 5000)
    End Sub
    Private Sub PictureBoxPortalURL_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxPortalURL.MouseClick
        sToolTipMessage = "Portal Practice Login, provided when you registered with portal provider"
        ToolTipHelp.Show(sToolTipMessage, PictureBoxPortalURL, PictureBoxPortalURL.Width, PictureBoxPortalURL.Height, 5000)
    End Sub
    Private Sub PictureBoxTabletFolder_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxTabletFolder.MouseClick
        sToolTipMessage = "Tablet device sync folder" & Chr(13) & Chr(10) &
            "Please only select the top level only"
        ToolTipHelp.Show(sToolTipMessage, PictureBoxTabletFolder, PictureBoxTabletFolder.Width, PictureBoxTabletFolder.Height, 5000)
    End Sub
    Private Sub PictureBoxSmartPhoneFolder_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxSmartPhoneFolder.MouseClick
        sToolTipMessage = "Smart phone sync folder" & Chr(13) & Chr(10) &
            "Please only select the top level only"
        ToolTipHelp.Show(sToolTipMessage, PictureBoxSmartPhoneFolder, PictureBoxSmartPhoneFolder.Width, PictureBoxSmartPhoneFolder.Height, 5000)
    End Sub
    Private Sub PictureBoxCloudFolder_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxCloudFolder.MouseClick
        sToolTipMessage = "Cloud sync folder" & Chr(13) & Chr(10) &
            "Please only select the top level only"
        ToolTipHelp.Show(sToolTipMessage, PictureBoxCloudFolder, PictureBoxCloudFolder.Width, PictureBoxCloudFolder.Height, 5000)
    End Sub
    ''' <summary>
    ''' Any text change sets the dirty flag, including changes made by code.
    ''' </summary>
    Private Sub txtDirectoryStrucPath_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDirectoryStrucPath.TextChanged
        bValueChange = True
    End Sub
    ''' <summary>
    ''' Perform when User click 'Test connection' button.
    ''' Please see description in 'TestDSNConnection' method.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTestDsn_Click(sender As System.Object, e As System.EventArgs) Handles btnTestDsn.Click
        ' Validation failures are raised as exceptions into the local Catch. Every problem
        ' therefore ends in the same message box with the "Test DSN Error:" prefix.
        Try
            Me.Cursor = Cursors.AppStarting

            ' SelectedItem is an Object compared late-bound with "". With no selection, Nothing
            ' compares equal to "", so an empty DSN combo takes this branch.
            If cbxDsnName.SelectedItem = "" Then
                Throw New Exception("In order to test the connection, DSN must be provided" & Chr(13) & Chr(10) & "Please selet DSN")
            ElseIf txtDsnLogin.Text = "" Then
                Throw New Exception("In order to test the connection, login name must be provided" & Chr(13) & Chr(10) & "Please enter login name")
            Else
                ' A False result and an exception thrown inside TestDSNConnection both reach the
                ' message box below.
                If TestDSNConnection(CStr(cbxDsnName.SelectedItem), txtDsnLogin.Text, txtDsnPassword.Text) Then
                    'If we made it here the odbc connection succeed
                Else
                    Throw New Exception("Can not connect to database" & Chr(13) & Chr(10) & "Connection error")
                End If
            End If

        Catch ex As Exception
            'ODBC failed to connect
            MsgBox("Test DSN Error: " & ex.Message, MsgBoxStyle.Information, "Exception Error")
        End Try
        ' This runs after the Catch has handled any error, so the wait cursor is always restored.
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' ODBC connection support below DB: SQL server, Access, Excel, Text (file), Dbase.
    ''' Currently support: Access, SQL.
    ''' Perform when User select DSN & enter Login ID etc.
    ''' Load Views/Table lists: ConboxView (Dropdownlist)
    ''' Enable this ConboxView (Dropdownlist) after data load.
    ''' Globally declare variable bDropDownStatus As Boolean = False
    ''' When click 'Connection' button (onLoad & Click on Button_Test) In order to get/set the control status in future.
    ''' </summary>
    ''' <param name="inDSN"></param>
    ''' <param name="inDSNLogin"></param>
    ''' <param name="inDSNPass"></param>
    ''' <param name="inDisplayGroupStatus"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function TestDSNConnection(ByVal inDSN As String, ByVal inDSNLogin As String, ByVal inDSNPass As String, Optional ByVal inDisplayGroupStatus As Boolean = True) As Boolean

        ' Declared outside the Try so the Finally block can close and dispose it whether or not
        ' Open succeeded.
        Dim conn As OdbcConnection = Nothing
        Dim sSource As String
        Try
            ' The connection string is built from the DSN name plus the Uid and Pwd values.
            conn = New OdbcConnection("DSN=" & inDSN & "; Uid=" & inDSNLogin & "; Pwd=" & inDSNPass)
            conn.Open()

            If conn.State = ConnectionState.Open Then
                ComboBoxTableViews.Items.Clear()

                ' Derives the driver type from the driver file name. For example, "SQLSRV32.DLL"
                ' is upper-cased, has ".DLL" removed, and is lower-cased to "sqlsrv32".
                sSource = LCase(Replace(UCase(conn.Driver.ToString), ".DLL", ""))    'Will return ACEODBC if DSN is a Access Statement
                ' A driver that matches no case leaves oODBCTypeSelected at its previous value and
                ' the table list empty, yet the method still returns True.
                Select Case sSource
                    Case "sqlsrv32"
                        oODBCTypeSelected = DSNTYPE.SQLODBC
                        LoadSQLServerTableViewList(inDSN, inDSNLogin, inDSNPass)

                    Case "sqlsrv64"
                        oODBCTypeSelected = DSNTYPE.SQLODBC
                        LoadSQLServerTableViewList(inDSN, inDSNLogin, inDSNPass)

                    Case "aceodbc"
                        oODBCTypeSelected = DSNTYPE.ACEODBC
                        LoadAceTableViewList(conn)

                    Case "odbcjt32"
                        oODBCTypeSelected = DSNTYPE.ODBCJT32
                        LoadAceTableViewList(conn)

                End Select

                ' inDisplayGroupStatus defaults to True. A caller that passes False can test the
                ' connection without enabling the view group or setting bDropDownStatus.
                ToglePictureBoxCheckUncheck(True)
                DatabaseViewGroup.Enabled = inDisplayGroupStatus
                bDropDownStatus = inDisplayGroupStatus 'This bool is used in Save new client function to clear all DB setup while user unchecked the 'CheckboxUseWithClientList'
                Return True
            Else
                ' Reaching here means Open returned without error but the state is not Open. The
                ' function then falls out and returns the Boolean default, False.
                ToglePictureBoxCheckUncheck(False)
                DatabaseViewGroup.Enabled = False
                bDropDownStatus = False 'This bool is used in Save new client function to clear all DB setup while user unchecked the 'CheckboxUseWithClientList'

            End If
        Catch ex As Exception
            'A 'Check number' shoude appear next to field mapping textbox
            ToglePictureBoxCheckUncheck(False)
            ' The cross icon is set before rethrowing, so the UI shows failure even though the
            ' caller receives the exception.
            Throw ex 'Throw error when connection failed, allows users to make correction

        Finally
            ' The Jet/ACE table loader reuses this same connection, so the connection is closed
            ' here only after the list has been filled.
            If conn IsNot Nothing Then
                If conn.State = ConnectionState.Open Then
                    conn.Close()
                End If
                conn.Dispose()
            End If
        End Try

    End Function
    ''' <param name="inODBCConnections">DataConnection has been declared in TestDSNConnection use for ACCESS</param>
    ''' <remarks></remarks>
    Private Sub LoadAceTableViewList(ByVal inODBCConnections As OdbcConnection)
        ' Restrict the output to table type info
        Dim restrictions() As String
        ' Builds a table-type restriction array. The GetSchema call below passes only the
        ' collection name, not this array.
        restrictions = New String() {Nothing, Nothing, "TABLE"}

        Dim tbl As DataTable
        tbl = Nothing
        Try
            ComboBoxTableViews.Items.Clear()
            ' Opens the connection only if it is not already open. When called from
            ' TestDSNConnection it is already open and is reused as is.
            If inODBCConnections.State <> ConnectionState.Open Then
                inODBCConnections.Open()
            End If

            ' Load the list of tables into the table dropdown.
            tbl = inODBCConnections.GetSchema("Tables")

            Dim r As Integer
            ' Column index 2 of the ODBC Tables schema is the table name.
            For r = 0 To tbl.Rows.Count - 1

                ' Names of four characters or fewer are added without the prefix checks. For
                ' example "MSysObjects" and "~TMP1" are skipped, but "~ab" is listed.
                If tbl.Rows(r)(2).ToString.Length > 4 Then
                    ' This removes all system and other table names beginning with ~ (like MyCopy)
                    If tbl.Rows(r)(2).ToString.Substring(0, 4) = "MSys" Then
                        '               If so do nothing
                    ElseIf tbl.Rows(r)(2).ToString.Substring(0, 1) = "~" Then

                    Else
                        ComboBoxTableViews.Items.Add(tbl.Rows(r)(2).ToString)
                    End If
                Else
                    ComboBoxTableViews.Items.Add(tbl.Rows(r)(2).ToString)
                End If
            Next
        Catch e As Exception
            Console.WriteLine(e.Message)
            ' Rethrows so TestDSNConnection's Catch sets the failure icon and passes the error on.
            Throw e ' we are going to let the calling routine deal with this one!
        End Try
    End Sub
    ''' <summary>
    ''' Opens its own second connection from the DSN credentials instead of reusing the connection
    ''' TestDSNConnection already has open.
    ''' </summary>
    Private Sub LoadSQLServerTableViewList(ByVal inDSN As String, ByVal inDSNLogin As String, ByVal inDSNPass As String)
        Dim command As OdbcCommand
        Dim conn As OdbcConnection
        Dim reader As OdbcDataReader
        conn = New OdbcConnection("DSN=" & inDSN & "; Uid=" & inDSNLogin & "; Pwd=" & inDSNPass)
        command = New OdbcCommand
        Try
            ComboBoxTableViews.Items.Clear()
            conn.Open()
            command.Connection = conn
            command.CommandType = CommandType.Text
            ' xtype 'U' selects user tables and 'V' selects views from the SQL Server system
            ' catalog. DESC fills the dropdown in reverse alphabetical order.
            command.CommandText = "SELECT [NAME] FROM SYSOBJECTS WHERE XTYPE IN ('U','V') ORDER BY [NAME] DESC"

            reader = command.ExecuteReader()
            While reader.Read()
                ComboBoxTableViews.Items.Add(reader("NAME").ToString())
            End While
            ' The reader is closed only on success. On an error, the Finally block closes the
            ' connection.
            reader.Close()
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on both success and failure, so the command is disposed and the connection
            ' closed before an error reaches TestDSNConnection.
            command.Dispose()
            command = Nothing
            conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Populates the DSN dropdown with the data source names found on this machine
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDSNList()
        ' Get the data source names
        'se = SQL Server, mdb = Access
        Dim i As Integer
        ' GetDataSourceList is expected to fill strDsn, which is passed in as Nothing.
        Dim objDsn As New ODBCTool.Dsn
        Dim strDsn() As String = Nothing
        Try
            If objDsn.GetDataSourceList(strDsn) Then
                ' The existing DSN items are cleared only when a non-empty result arrives. A
                ' failed or empty lookup leaves the previous list in place.
                If Not strDsn Is Nothing Then
                    cbxDsnName.Items.Clear()
                    ' UBound gives the last index, so the loop covers every element, from 0 up to
                    ' and including UBound.
                    For i = 0 To UBound(strDsn)
                        cbxDsnName.Items.Add(strDsn(i).ToString)
                    Next
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            MsgBox("Error loading DSN list" & ex.Message, MsgBoxStyle.Information, "Exception Error")
        End Try

    End Sub
    ''' <param name="bStatus">Pass as 'true' to check Picturebox, pass as 'false' to cross Picturebox</param>
    ''' <remarks></remarks>
    Private Sub ToglePictureBoxCheckUncheck(ByVal bStatus As Boolean)
        ' Image index 1 is the success icon and index 0 the failure icon, so ImageListDsnTest
        ' needs at least two images.
        If bStatus = True Then
            PictureBoxConnection.Image = ImageListDsnTest.Images(1)
        ElseIf bStatus = False Then
            PictureBoxConnection.Image = ImageListDsnTest.Images(0)
        End If
    End Sub
    ''' <summary>
    ''' Selecting a DSN marks the form changed but does not test the connection itself.
    ''' </summary>
    Private Sub cbxDsnName_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cbxDsnName.SelectedValueChanged
        bValueChange = True
    End Sub
    Private Sub txtDsnLogin_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDsnLogin.TextChanged
        bValueChange = True
    End Sub
    Private Sub txtDsnPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDsnPassword.TextChanged
        bValueChange = True
    End Sub
    ''' <summary>
    ''' Every Table List/View gets loaded into dropdown list, while user changes SelectedItem this changes the following:
    ''' a) Table List (comboboxtableviews) - loads up with all the tables located in the DB datasource
    ''' b) Field List (comboboxdbfields) - load up based on the table name selected by user
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBoxTableViews_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTableViews.SelectedValueChanged
        ' Any error, including one rethrown from either field loader, ends here as a message box.
        ' It is not passed further up.
        Try
            ' When SelectedItem is Nothing, ToString raises an error that the Catch turns into the
            ' "Error loading Fields list" message.
            If Not ComboBoxTableViews.SelectedItem.ToString = "" Then
                GroupBox12.Enabled = True
                ' oODBCTypeSelected is set only by TestDSNConnection, so a table chosen before any
                ' successful test uses whatever type value is already stored.
                Select Case oODBCTypeSelected
                    Case DSNTYPE.ACEODBC
                        LoadACEFieldList()

                    Case DSNTYPE.ODBCJT32
                        LoadACEFieldList()

                    Case DSNTYPE.SQLODBC
                        LoadSQLFieldList()
                End Select
            End If
        Catch ex As Exception
            MsgBox("Error loading Fields list" & ex.Message, MsgBoxStyle.Information, "Exception Error")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the connection from the form's current DSN, login and password fields, which may
    ''' differ from the values that were last tested.
    ''' </summary>
    Private Sub LoadSQLFieldList()
        Dim command As OdbcCommand
        Dim conn As OdbcConnection
        Dim reader As OdbcDataReader
        ' Fill field names based on selected table
        conn = New OdbcConnection("DSN=" & cbxDsnName.SelectedItem.ToString & "; Uid=" & txtDsnLogin.Text & "; Pwd=" & txtDsnPassword.Text)
        command = New OdbcCommand
        Try
            ComboBoxDBFields.Items.Clear()
            conn.Open()
            command.Connection = conn
            command.CommandType = CommandType.Text
            ' ODBC uses positional "?" markers, so the parameter name given below is ignored and
            ' only its position counts. The table name is sent as a value rather than joined into
            ' the SQL text.
            command.CommandText = "SELECT COLUMN_NAME FROM Information_Schema.Columns WHERE TABLE_NAME=?"
            command.Parameters.AddWithValue("TABLE_NAME", ComboBoxTableViews.SelectedItem.ToString)
            reader = command.ExecuteReader()
            While reader.Read()
                ' Information_Schema returns columns in no guaranteed order, and the query has no
                ' ORDER BY.
                ComboBoxDBFields.Items.Add(reader("COLUMN_NAME").ToString())
            End While
            reader.Close()
        Catch ex As Exception
            Throw ex
        Finally
            command.Dispose()
            command = Nothing
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the field list through ODBC schema metadata instead of a query, using a fresh
    ''' connection built from the current form fields.
    ''' </summary>
    Private Sub LoadACEFieldList()
        Dim conn As OdbcConnection
        Dim restrictions() As String
        Dim i As Integer
        Dim tbl As DataTable
        conn = New OdbcConnection("DSN=" & cbxDsnName.SelectedItem.ToString & "; Uid=" & txtDsnLogin.Text & "; Pwd=" & txtDsnPassword.Text)
        ' The restriction array holds catalog, schema and table name. Only the third entry, the
        ' selected table, filters the Columns schema.
        restrictions = New String() {Nothing, Nothing, ComboBoxTableViews.SelectedItem.ToString}
        tbl = Nothing

        Try
            conn.Open()
            ' The field list is cleared only after Open succeeds. A failed open keeps the previous
            ' table's fields in the dropdown.
            ComboBoxDBFields.Items.Clear()
            ' Output the list of field names into the field dropdown.
            tbl = conn.GetSchema("Columns", restrictions)
            For i = 0 To tbl.Rows.Count - 1
                ' Column index 3 of the ODBC Columns schema is the column name.
                ComboBoxDBFields.Items.Add(tbl.Rows(i)(3).ToString)
            Next
        Catch e As Exception
            Console.WriteLine(e.Message)
            Throw e
        Finally
            conn.Close()
            conn.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' With no field selected, SelectedItem.ToString throws, and the empty Catch turns the click
    ''' into a no-op.
    ''' </summary>
    Private Sub btnClientListAddField_Click(sender As System.Object, e As System.EventArgs) Handles btnClientListAddField.Click
        Try
            If Not ComboBoxDBFields.SelectedItem.ToString = "" Then
                ' Duplicates are allowed: adding the same field twice puts two entries in the
                ' client list.
                ListBoxClientList.Items.Add(ComboBoxDBFields.SelectedItem.ToString)
                ComboBoxDBFields.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnClientListDel_Click(sender As System.Object, e As System.EventArgs) Handles btnClientListDel.Click
        Try
            ' Always removes the first remaining selected item. Each removal shrinks
            ' SelectedItems, so the loop stops once nothing is selected, and it avoids changing a
            ' collection while enumerating it.
            While ListBoxClientList.SelectedItems.Count > 0
                ListBoxClientList.Items.Remove(ListBoxClientList.SelectedItems(0))
            End While

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' If CheckboxUseWithClientList = "TRUE" - launch the ODBC connection to establish if connection is successful
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckBoxUseWithClientList_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBoxUseWithClientList.MouseClick
        ' The check state is toggled before MouseClick is raised, so Checked here means the user
        ' has just ticked the box. Unticking it runs no test.
        If CheckBoxUseWithClientList.CheckState = CheckState.Checked Then
            Try
                ' Uses the same validation and test sequence as btnTestDsn_Click but leaves the
                ' cursor unchanged.
                If cbxDsnName.SelectedItem = "" Then
                    Throw New Exception("In order to test the connection, DSN must be provided" & Chr(13) & Chr(10) & "Please selet DSN")
                ElseIf txtDsnLogin.Text = "" Then
                    Throw New Exception("In order to test the connection, login name must be provided" & Chr(13) & Chr(10) & "Please enter login name")
                Else
                    If TestDSNConnection(CStr(cbxDsnName.SelectedItem), txtDsnLogin.Text, txtDsnPassword.Text) Then
                        'If we made it here the odbc connection succeed
                    Else
                        Throw New Exception("Can not connect to database" & Chr(13) & Chr(10) & "Connection error")
                    End If
                End If

            Catch ex As Exception
                'ODBC failed to connect
                MsgBox("Test DSN Error: " & ex.Message, MsgBoxStyle.Information, "Exception Error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Mirrors this box onto CheckBoxUseWithClientList. Setting Checked raises that box's
    ''' CheckedChanged handler, which acts only while bMouseClicked is set.
    ''' </summary>
    Private Sub CheckBoxAlwaysUseFolderList_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxAlwaysUseFolderList.CheckedChanged
        If CheckBoxAlwaysUseFolderList.CheckState = CheckState.Checked Then
            ' A programmatic Checked change does not raise MouseClick, so the DSN test in the
            ' MouseClick handler does not run from here.
            CheckBoxUseWithClientList.Checked = True
        ElseIf CheckBoxAlwaysUseFolderList.CheckState = CheckState.Unchecked Then
            CheckBoxUseWithClientList.Checked = False
        End If
        bValueChange = True
    End Sub
    Private Sub CheckBoxUseWithClientList_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxUseWithClientList.CheckedChanged
        ' When User select 'Use with client/folder list',
        ' The system will check DSN or Client folder has been setup or not.
        If bMouseClicked Then
            ' The warning is shown only when both the client folder path is empty and no DSN is
            ' selected. Either one alone is enough to keep the box ticked.
            If txtDirectoryStrucPath.Text = "" And cbxDsnName.SelectedItem Is Nothing Then
                If MsgBox("Database (DSN) or Client Folder must be setup when using this feature", MsgBoxStyle.Information, "Setup Required") = MsgBoxResult.Ok Then
                    ' The flag is cleared before unticking the box. The nested CheckedChanged
                    ' raised by that untick then skips this block instead of showing the message
                    ' again.
                    bMouseClicked = False
                    ' A message box with the Information style offers only OK, so this untick runs
                    ' whenever the warning is shown.
                    CheckBoxUseWithClientList.Checked = False
                End If
            End If
            bValueChange = True
            ' Consumes the shared flag, which the integration combo's mouse handlers set, so the
            ' next programmatic check change is ignored.
            bMouseClicked = False
        End If
    End Sub
End Class
