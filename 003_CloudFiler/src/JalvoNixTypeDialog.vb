' Lets the user pick a JalvoNix application title and a "to be split" or "to be filed" scan
' folder, then saves the choice as user options. Load collects titles from the machine.ini files
' in matching subfolders of _sBPSDefaultPath, and then restores earlier choices from the options
' table. Selecting a title looks up that entry's ServerPath, builds the user's personalfiler XML
' path and caches both folder paths. The radio buttons copy the checked cache into the shared
' sToBeFolderFullPath, which OK saves with the title and the folder caption.
Imports System.IO

Public Class JalvoNixTypeDialog
    ''' <summary>
    ''' Caches filled by GetToBeFolderPath and read by the radio and selection handlers; they stay
    ''' empty until a title has been resolved.
    ''' </summary>
    Dim sToBeSplitFolderPath As String = ""
    Dim sToBeFiledFoldePath As String = ""

    ''' <summary>
    ''' With no title selected the click does nothing and the dialog stays open. If neither radio
    ''' button is checked, sToBeFolder keeps its earlier value.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If lbJalvoNixTypes.SelectedItem IsNot Nothing Then
            sJalvoNixType = lbJalvoNixTypes.SelectedItem.ToString

            If rbToBeFiledFolder.Checked = True Then
                ' The saved value is the radio button's Text. LoadJalvoNixOption matches "tobe
                ' split" and "tobe filed", so renaming either caption stops the choice being
                ' restored.
                sToBeFolder = rbToBeFiledFolder.Text
            ElseIf rbToBeSplitFolder.Checked = True Then
                sToBeFolder = rbToBeSplitFolder.Text
            End If

            If sJalvoNixType <> _PB_Type Then
                _PB_Type = sJalvoNixType
            End If

            SaveUserOptions("JalvoNix", sJalvoNixType, OPTIONTYPE.SETTINGS, "JalvoNix")
            SaveUserOptions("ToBeFolder", sToBeFolder, OPTIONTYPE.SETTINGS, "ToBeFolder")
            ' Saves whatever path the last selection, radio or restored row left in
            ' sToBeFolderFullPath.
            SaveUserOptions("ToBeFolderPath", sToBeFolderFullPath, OPTIONTYPE.SETTINGS, "ToBeFolderPath")

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub JalvoNixTypeDialog_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim configFile As FileInfo
        Try

            lbJalvoNixTypes.Items.Clear()

            ' Only direct subfolders are scanned. The match is case-sensitive and tests the whole
            ' returned path.
            Dim sFolders() As String = Directory.GetDirectories(_sBPSDefaultPath)

            For Each sFolder As String In sFolders
                If sFolder.Contains("JalvoNix") Then
                    Dim sFiles() As String = Directory.GetFiles(sFolder)
                    For Each sFile As String In sFiles
                        configFile = New FileInfo(sFile)
                        ' Name must match exactly, including case.
                        If configFile.Name = "machine.ini" Then
                            If System.IO.File.Exists(sFile) Then
                                ' Titles are added as found, so two folders with the same title
                                ' give two entries.
                                lbJalvoNixTypes.Items.Add(GetJalvoNixConfig(sFile, "Program", "RegApplicationTitle"))
                            End If
                        End If
                    Next
                End If
            Next

            ' Runs after the list is filled so that a restored title can match an item. An
            ' exception above skips this restore.
            LoadJalvoNixOption()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The folder group can only be used while a title is selected.
    ''' </summary>
    Private Sub lbJalvoNixTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbJalvoNixTypes.SelectedIndexChanged
        If lbJalvoNixTypes.SelectedItem IsNot Nothing Then
            gbJalvoNixFolder.Enabled = True
        Else
            gbJalvoNixFolder.Enabled = False
        End If
        ' The cached paths are refreshed, then the full path follows the checked folder.
        Me.GetToBeFolderPath()
        If rbToBeSplitFolder.Checked = True Then
            sToBeFolderFullPath = sToBeSplitFolderPath
        ElseIf rbToBeFiledFolder.Checked = True Then
            sToBeFolderFullPath = sToBeFiledFoldePath
        End If
    End Sub

    Private Sub LoadJalvoNixOption()
        Dim conn = New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _sConfigDBFullpath + "; Persist Security Info=False")
        Dim sqlReader As JetOleDb.OleDbDataReader
        Dim cmd = New JetOleDb.OleDbCommand
        Dim bDoNothing As Boolean = False
        Dim sHeader, sValue As String

        Try
            conn.Open()
            cmd.Connection = conn
            ' Reads every row of the user table unfiltered; headers are lower-cased so stored case
            ' does not matter. Rows come in table order, and the last tobefolderpath row read
            ' overwrites any path set by earlier rows.
            cmd.CommandText = "SELECT " + sUserTable + ".[OptionHeader] AS cfHeader, " + _
                                          sUserTable + ".[OptionValue] AS cfValue FROM " + sUserTable + " "
            sqlReader = cmd.ExecuteReader()
            While sqlReader.Read()
                sHeader = LCase(sqlReader.Item("cfHeader").ToString)
                Select Case sHeader
                    Case LCase("JalvoNix")
                        ' Choosing a matching item raises SelectedIndexChanged, which resolves and
                        ' caches the folder paths.
                        lbJalvoNixTypes.SelectedItem = sqlReader.Item("cfValue").ToString

                    Case LCase("ToBeFolder")
                        sValue = sqlReader.Item("cfValue").ToString
                        Select Case LCase(sValue)
                            Case "tobe split"
                                rbToBeSplitFolder.Checked = True
                                rbToBeFiledFolder.Checked = False

                            Case "tobe filed"
                                rbToBeSplitFolder.Checked = False
                                rbToBeFiledFolder.Checked = True

                        End Select
                        ' Passes the raw caption; GetToBeFolderPath lower-cases it before
                        ' matching.
                        GetToBeFolderPath(sValue)

                    Case LCase("tobefolderpath")
                        sToBeFolderFullPath = sqlReader.Item("cfValue").ToString
                End Select

            End While

            ' Reached only when reading succeeds; the Finally block still closes the connection on
            ' error.
            sqlReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            cmd.Dispose()
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the current sToBeFolderFullPath, which may be unchanged, or "" when no title is
    ''' selected.
    ''' </summary>
    Private Function GetToBeFolderPath(Optional inToBeSelected As String = "") As String
        Dim configFile As FileInfo
        Dim sAppName As String
        Dim sAppSettingsPath As String = ""

        If lbJalvoNixTypes.SelectedItem Is Nothing Then
            Return ""
        End If

        Try
            Dim sFolders() As String = Directory.GetDirectories(_sBPSDefaultPath)

            For Each sFolder As String In sFolders
                If sFolder.Contains("JalvoNix") Then
                    Dim sFiles() As String = Directory.GetFiles(sFolder)
                    For Each sFile As String In sFiles
                        configFile = New FileInfo(sFile)
                        If configFile.Name = "machine.ini" Then
                            If System.IO.File.Exists(sFile) Then
                                sAppName = GetJalvoNixConfig(sFile, "Program", "RegApplicationTitle")
                                ' This needs a selected item. Called from the ToBeFolder row
                                ' before any JalvoNix row has selected one, it resolves
                                ' nothing.
                                If sAppName = lbJalvoNixTypes.SelectedItem.ToString Then
                                    ' _PB_SVR is only set on a match, so a value from an earlier
                                    ' call stays when nothing matches.
                                    _PB_SVR = GetJalvoNixConfig(sFile, "Program", "ServerPath")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If

            Next

            If _PB_SVR <> "" Then
                sAppSettingsPath = CheckDirectory(_PB_SVR) + "Users\" + UCase(sWindowsUserName.Split("\").Last) + "\personalfiler_" + UCase(sWindowsUserName.Split("\").Last) + ".xml"

                Try

                    ' Both lookups read the GeneralSettings node at the index given by
                    ' GetMaxNumberOfNode.
                    sToBeSplitFolderPath = XmlModule.GetAttributeAtNode(sAppSettingsPath, "GeneralSettings", "OptionsPersonalSplitFolder", XmlModule.GetMaxNumberOfNode(sAppSettingsPath, "GeneralSettings"))
                    sToBeFiledFoldePath = XmlModule.GetAttributeAtNode(sAppSettingsPath, "GeneralSettings", "OptionsPersonalScannedFolder", XmlModule.GetMaxNumberOfNode(sAppSettingsPath, "GeneralSettings"))

                    ' An empty attribute falls back to a fixed folder under the user's Scanned
                    ' Documents folder.
                    If sToBeSplitFolderPath = "" Then
                        sToBeSplitFolderPath = CheckDirectory(_PB_SVR) + "Users\" + UCase(sWindowsUserName.Split("\").Last) + "\Scanned Documents\Scanned Documents to be Split\"
                    End If
                    If sToBeFiledFoldePath = "" Then
                        sToBeFiledFoldePath = CheckDirectory(_PB_SVR) + "Users\" + UCase(sWindowsUserName.Split("\").Last) + "\Scanned Documents\Scanned Documents to be Filed\"
                    End If

                    ' Only a passed caption sets the full path here; otherwise the caller chooses
                    ' from the caches.
                    If inToBeSelected <> "" Then
                        Select Case LCase(inToBeSelected)
                            Case LCase("tobe split")
                                sToBeFolderFullPath = sToBeSplitFolderPath
                            Case LCase("tobe filed")
                                sToBeFolderFullPath = sToBeFiledFoldePath
                        End Select
                    End If


                    ' Tooltips show each button's resolved folder.
                    ToolTipToBeFolder.SetToolTip(rbToBeSplitFolder, sToBeSplitFolderPath)
                    ToolTipToBeFolder.SetToolTip(rbToBeFiledFolder, sToBeFiledFoldePath)

                Catch ex As Exception
                    ' On error both caches are cleared, so a later radio change sets an empty full
                    ' path.
                    sToBeSplitFolderPath = ""
                    sToBeFiledFoldePath = ""
                    ToolTipToBeFolder.SetToolTip(rbToBeSplitFolder, "")
                    ToolTipToBeFolder.SetToolTip(rbToBeFiledFolder, "")
                    MsgBox(ex.Message)
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return sToBeFolderFullPath
    End Function

    ''' <summary>
    ''' CheckedChanged fires on both buttons when one is checked; only the newly checked one copies
    ''' its cached path.
    ''' </summary>
    Private Sub rbToBeSplitFolder_CheckedChanged(sender As Object, e As EventArgs) Handles rbToBeSplitFolder.CheckedChanged
        If rbToBeSplitFolder.Checked = True Then
            sToBeFolderFullPath = sToBeSplitFolderPath
        End If
    End Sub

    ''' <summary>
    ''' Same as the split handler. Before a title is resolved the cache is empty, and the full path
    ''' becomes "".
    ''' </summary>
    Private Sub rbToBeFiledFolder_CheckedChanged(sender As Object, e As EventArgs) Handles rbToBeFiledFolder.CheckedChanged
        If rbToBeFiledFolder.Checked = True Then
            sToBeFolderFullPath = sToBeFiledFoldePath
        End If
    End Sub
End Class
