''' <summary>
''' Lists the user entries in control.xml and lets the operator delete the selected ones. The folder
''' holding control.xml is read again from the systemsettings key of config.ini each time it is
''' needed. On load, the columns are built first and then the rows are filled. A deletion removes
''' the node whose userId matches the row's ID and then rebuilds both columns and rows. Any failure
''' is reported only in a message box.
''' </summary>
Public Class RemoveUserDialog

    Dim _sControlPath As String = ""

    Public WriteOnly Property CONTROLPATH As String
        Set(value As String)
            _sControlPath = value
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Both buttons set DialogResult before closing so a modal caller can tell them apart, but
        ' deletions already written to the file stay either way.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnRemoveUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveUser.Click
        Try
            ' With nothing selected, the method stops here before asking for confirmation or
            ' touching any file.
            If ListViewUsers.SelectedItems.Count = 0 Then
                MsgBox("Please select User(s) to be deleted from the list", MsgBoxStyle.Critical, "Deletion error")
                Exit Sub
            End If
            If MsgBox("This will remove the selected User(s) from the list permanently including any setting under it" & vbNewLine & _
                     "proceed?", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel, "Confirm deletion") = MsgBoxResult.Ok Then
                ' An empty result from config.ini means the base path is missing, and throwing
                ' sends the message to the catch below. control.xml lives in the systemsettings
                ' folder, where the splash registers seats (the old nimbus key is the cloud folder).
                Dim sBasePath As String = IniModule.INIRead(FriendModule._sConfigDefaultPath & "\config.ini", "General", "systemsettings", "")
                If sBasePath = "" Then Throw New Exception("Configuration path not found, or you don't have access to the directory")
                For Each lstItem As ListViewItem In ListViewUsers.SelectedItems
                    ' The ID text is the position number LoadUserList wrote, so the third row
                    ' gives 3. If the text is not numeric, CInt throws and the catch reports it.
                    Dim iId As Integer = CInt(lstItem.Text)
                    ' The list is rebuilt and the message shown only on a True result. A False
                    ' result moves quietly on to the next selected item.
                    If XmlModule.DeleteXMLNode(sBasePath & "\control.xml", "Config", "Users", "", "userId", iId) Then
                        CreateListHeader()
                        LoadUserList()
                        MsgBox("User deleted sucessfuly" & vbNewLine & "Please click cancel to proceed")
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub RemoveUserDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CreateListHeader()
        LoadUserList()
    End Sub

    Private Sub LoadUserList()
        Dim iId As Integer = 0
        Try
            ListViewUsers.Items.Clear()
            Dim sBasePath As String = IniModule.INIRead(FriendModule._sConfigDefaultPath & "\config.ini", "General", "systemsettings", "")
            If sBasePath = "" Then Throw New Exception("Configuration path not found, or you don't have access to the directory")
            Dim iMaxNode As Integer = XmlModule.GetMaxNumberOfNode(sBasePath & "\control.xml", "Config")
            ' IDs run from 1 to the node count. A count of 3 gives rows 1, 2 and 3, and a count of
            ' 0 leaves the list empty.
            For iId = 1 To iMaxNode
                Dim sUname As String = XmlModule.ReadXMLNode(sBasePath & "\control.xml", "Config", "Users", "UName", iId)
                Dim sMachine As String = XmlModule.ReadXMLNode(sBasePath & "\control.xml", "Config", "Users", "Machine", iId)
                ' The item text fills the ID column and the two subitems fill Usernames and
                ' Workstations, in the order CreateListHeader adds them.
                Dim _newItem As New ListViewItem(CStr(iId))
                _newItem.SubItems.Add(sUname)
                _newItem.SubItems.Add(sMachine)
                ListViewUsers.Items.Add(_newItem)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CreateListHeader()
        ' This runs on load and after each deletion, so clearing first keeps the headers from
        ' piling up.
        ListViewUsers.Columns().Clear()
        Dim _hd As ColumnHeader = ListViewUsers.Columns.Add("ID")
        _hd.Width = 25
        _hd = ListViewUsers.Columns.Add("Usernames")
        _hd.Width = 130
        _hd = ListViewUsers.Columns.Add("Workstations")
        _hd.Width = 130
        ListViewUsers.FullRowSelect = True
    End Sub
End Class
