Imports System.Configuration
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Resources
Imports System.Globalization.CultureInfo
Imports Microsoft.VisualBasic.ControlChars
Imports System.Net.NetworkInformation
Imports System.Security.Principal
Imports Microsoft.Win32
Imports System.Security.Permissions

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Comments"
    '**Main form*******************************************************************************************
    '* Name: Cloud Filer
    '* Programming Language: VB.NET
    '* Description: Software used by corporate users to store management and share documents with clients
    '*              term cloud used instead of intranet/extranet since document from this software can resides
    '*              in cloud or else we can make a cloud simple viewer
    '*******************************************************************************************************
#End Region

#Region "Controls"
#End Region

#Region "Variables declaration"
    ''' <summary>
    ''' Product name up to its first capital "V", trimmed. For example "Cloud Filer V2" gives the
    ''' folder "Cloud Filer" under CommonApplicationData.
    ''' </summary>
    Public sConfigPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) &
                                    "\MELRILIX\" & Trim(Split(My.Application.Info.ProductName, "V")(0))
    Public sConfigFile As String = "config.ini"
    Public sParam As String = ""
    ''' <summary>
    ''' Field initialisers run when the form is constructed, so sLaunchLogFilepath must already be
    ''' set by then.
    ''' </summary>
    Public sLogFilePath As String = sLaunchLogFilepath & "\Logfiles"
    ''' <summary>
    ''' Built once per form instance with the current culture's month abbreviation. A session that
    ''' passes midnight keeps the first day's name.
    ''' </summary>
    Public sLogFileName As String = Now.ToString("dd_MMM_yyyy") & "CloudPublisher_AuditTrail.log"
    Private _sDefaultLogFile As String = My.Application.Info.DirectoryPath & "\logFiles"
    Private _sLogFileDirectory As String = ""
    Private _sLogFileName As String = ""
    Private _sConfigFilePath As String = ""

    Private _sErrorLogFileName As String = ""
    Private _sJalvoNixRegPath As String = "SOFTWARE\ELLERA\JalvoNix\" 'Not used since PB is obsolete
    Private _sNikRegPath As String = "\nik\" 'Not used since PB is obsolete
    Private _sPBFilesKey As String = "PBFilesFolder"
    Private _iDocIdSelected As Integer = 0 '--Not used
    Private _iGroupRowIndex As Integer = -2
    Private _sMobileDevicePath As String = "" 'Used by Ipad or Iphone, set path
    Private _sPhoneDevicePath As String = "" 'Used by Ipad or Iphone, set path
    Private _sClientFolderPath As String = "" 'Used by to easily access client folder
    Public bLoadAdminProgramm As Boolean = False 'Used to load admin interface if user has changed config files and need to master user
    Private oRegEx As Regex = New Regex("'")
    Public sScmRootNode As String = "Dashboard"
    Public sSharepointRootNde As String = "Documents"
#End Region

#Region "FormMethods"
    Public Sub New()
        Try
            ' Double buffering with AllPaintingInWmPaint paints in one buffered pass to reduce
            ' flicker.
            SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            SetStyle(ControlStyles.Opaque, True)
            DoubleBuffered = True
            SuspendLayout()
            InitializeComponent()

            ' Only the first argument is kept; sParam stays empty when there are none.
            If My.Application.CommandLineArgs.Count > 0 Then
                sParam = My.Application.CommandLineArgs(0)
            End If

            'These are preview initialisation object
            Try
                ' GetObject with an empty path starts Word by its ProgId (a bare GetObject only
                ' attaches to a running Word and throws when none runs, before CreateObject).
                ' Any failure here leaves oWordApp as it was, and the form still loads.
                oWordApp = CType(GetObject("", "Word.Application"), Microsoft.Office.Interop.Word.Application)
                If oWordApp Is Nothing Then
                    oWordApp = CType(CreateObject("Word.Application"), Microsoft.Office.Interop.Word.Application)
                    If oWordApp Is Nothing Then
                        oWordApp = New Microsoft.Office.Interop.Word.Application
                    End If
                End If
                ' Kept hidden so preview work does not show a Word window.
                oWordApp.Visible = False 'Ver 2.9.07
            Catch e As Exception

            End Try

            Try
                ' Same pattern as Word; a failure leaves oExcelApp as it was.
                oExcelApp = CType(GetObject("", "Excel.Application"), Microsoft.Office.Interop.Excel.Application)
                If oExcelApp Is Nothing Then
                    oExcelApp = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
                    If oExcelApp Is Nothing Then
                        oExcelApp = New Microsoft.Office.Interop.Excel.Application
                    End If
                End If
                oExcelApp.Visible = False 'Ver 2.9.07
            Catch m As Exception

            End Try

        Catch n As Exception

        End Try
        ' Outside the outer Try, so layout resumes even when construction fails partway.
        ResumeLayout()
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Each cleanup step has its own Try, so one failure is logged and the remaining steps
            ' still run.
            writeReport("Cleaning in progress ... ", 0)
            FriendModule.oAllDocDS = Nothing
            FriendModule.oGroupedDS = Nothing

            Try
                ' The undo list lives in the launch log folder and is deleted here, so undo
                ' entries never carry over to the next session.
                If File.Exists(CheckDirectory(sLaunchLogFilepath) & "cf_undo_log.txt") Then
                    writeReport("Cleaning undo list... ", 0)
                    File.Delete(CheckDirectory(sLaunchLogFilepath) & "cf_undo_log.txt")
                End If
            Catch ex As Exception
                writeReport("MainForm_FormClosing - Error undo list: " & ex.Message, -1)
            End Try

            Try
                If oPdfView IsNot Nothing Then
                    Try
                        writeReport("Cleaning preview pdf object... ", 0)
                        ' If the release throws, the reference is cleared instead. It stays set
                        ' after a successful release.
                        Marshal.ReleaseComObject(oPdfView)
                    Catch ex As Exception
                        oPdfView = Nothing
                    End Try

                End If
            Catch ex As Exception
                writeReport("MainForm_FormClosing - Error PDFView object: " & ex.Message, -1)
            End Try
            'Ver 2.8.07 
            Try
                If oWordApp IsNot Nothing Then
                    writeReport("Cleaning preview doc/docx object...", 0)
                    ' False closes Word without saving changes to open documents.
                    oWordApp.Quit(False)
                End If
            Catch ex As Exception
                writeReport("MainForm_FormClosing - Error word object: " & ex.Message, -1)
            End Try

            Try
                If oExcelApp IsNot Nothing Then
                    writeReport("Cleaning preview xls/xlsx object...", 0)
                    oExcelApp.Quit()
                End If
            Catch ex As Exception
                writeReport("MainForm_FormClosing - Error excel object: " & ex.Message, -1)
            End Try
            'End Ver 2.8.07 
            Try
                If oSystemSettingProcess IsNot Nothing Then
                    Try
                        writeReport("Cleaning preview COM object...", 0)
                        ' Releases the admin tool process started during load, when that path was
                        ' taken.
                        oSystemSettingProcess.Dispose()
                    Catch ex As Exception
                        writeReport("MainForm_FormClosing - Error system process: " & ex.Message, -1)
                        oSystemSettingProcess = Nothing
                    End Try
                End If
            Catch ex As Exception
                writeReport("MainForm_FormClosing - Error system process COM: " & ex.Message, -1)
            End Try

            Try
                writeReport("Cleaning clipboard object...", 0)
                ' The clipboard is system wide, so this replaces any content, including data from
                ' other programs, with a single space. It only does so when the clipboard holds
                ' data.
                If Clipboard.GetDataObject IsNot Nothing Then Clipboard.SetText(" ")
            Catch ex As Exception
                writeReport("MainForm_FormClosed - Error, cleaning clipboard: " & ex.Message, -1)
            End Try
            'Ver 2.7.0
            Try
            Catch ex As Exception
                writeReport("MainForm_FormClosed - Error cleaning SCM object: " & ex.Message, -1)
            End Try
            writeReport("Cleaning ... done ", 0)
        Catch ex As Exception
            writeReport("MainForm_FormClosing - Error: " & ex.Message, -1)
        End Try
    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Holding Shift shows the hidden Tools menu, and KeyUp hides it again when Shift is
            ' released. F5 refresh only fires without Shift.
            If e.Shift Then
                ToolsToolStripMenuItem.Visible = True
            Else
                If e.KeyCode = Keys.F5 Then
                    SetStatusLabel("Optimizing component... please wait!")
                    RefreshApplication()
                End If
            End If
        Catch ex As Exception
            writeReport("MainForm_KeyDown - Error: " & ex.Message, -1)
        End Try

    End Sub

    Private Sub MainForm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.ShiftKey Then
                ToolsToolStripMenuItem.Visible = False
            End If
        Catch ex As Exception
            writeReport("MainForm_KeyUp - Error: " & ex.Message, -1)
        End Try
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The wait runs on the UI thread, so another thread must set bApplicationCanLoad or
            ' bApplicationError. It keeps handling messages, since the splash screen, whose check
            ' reports its progress through Invoke, can share this thread. An error ends the wait,
            ' and loading carries on anyway.
            Do While bApplicationError OrElse bApplicationCanLoad = False
                If bApplicationError = True Then Exit Do
                Application.DoEvents()
            Loop

            'Ver 2.6.2 Get windows user information
            sWindowsUserName = WindowsIdentity.GetCurrent.Name
            Dim sWinUser() As String
            Try
                sWinUser = sWindowsUserName.Split("\")
                If sWinUser.Count > 0 Then
                    sWindowsDomainName = sWinUser(0).ToString
                    sWindowLogonName = sWinUser(1).ToString
                End If
            Catch ex As Exception

            End Try

            Me.Text = "Cloud Filer " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor &
                " by Fabrikam Group - Your cloud solutions partners"

            ' The demo expiry is appended to the title so it stays visible while the form is open.
            If bRunAsDemo Then Me.Text = Me.Text & "                            ******** DEMO VERSION (expired: " & _sDemoMaxDate & " ********"
            ToolsToolStripMenuItem.Visible = False
            writeReport(vbCrLf, 0)
            writeReport("Loading main Interface, please wait ...", 0)
            SplitContainer1.Panel2.BackColor = _backgroundColor

            'Ver 2.6.9
            If Not bRegistrationCancel Then
                writeReport("Registration sucessfull", 0)
                ' When the licensed user limit is exceeded, the form closes whether or not users
                ' were removed. Close does not leave this handler, so the steps below still run
                ' before the form goes away.
                If bUserExceeds Then
                    'Do the following
                    '1. Ask user if they would like to remove exceeding user(s)
                    '2. Ask user to re run application
                    '3. Exit application is user decide not to run
                    'If No, exit application
                    writeReport("Number of user is exceeded", 0)
                    Me.SuspendLayout()
                    ' The dialog reads its path from CONTROLPATH, so it must be set before
                    ' ShowDialog.
                    RemoveUserDialog.CONTROLPATH = _sConfigDefaultPath
                    writeReport("Asking user to remove invalid user", 0)
                    If RemoveUserDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        'Run application again
                        writeReport("Invalid user(s) removed", 0)
                        MsgBox("Please run application again for the changes to take effect")
                        Me.Close()
                    Else  'The user decide not to rerun the application--exit
                        writeReport("User abort INVALID USER REMOVAL!", 0)
                        Me.Close()
                    End If
                    Me.ResumeLayout()
                End If

                ' Both trees share ImageList1, so image indexes must match across them.
                FolderTreeView.ImageList = ImageList1
                DocumentDataTreeView.ImageList = ImageList1

                ' With no config file, the admin tool runs with "-l" and the form waits for it to
                ' exit, then closes so the next start reads the new config. If the tool cannot
                ' start, the error is swallowed and the form stays open without InitiateForm.
                If Not File.Exists(CheckDirectory(sConfigPath) & sConfigFile) Then
                    Try
                        oSystemSettingProcess = Process.Start(Path.Combine(Application.StartupPath, "Cloud Filer Admin.exe"), "-l")
                        Do Until oSystemSettingProcess.HasExited
                        Loop
                        writeReport("Application terminated - Reason: System setting has changed, Please reload application", 0)
                        Me.Close()
                    Catch ex As Exception

                    End Try
                ElseIf File.Exists(CheckDirectory(sConfigPath) & sConfigFile) Then
                    writeReport("Initialise all components, please wait..", 0)
                    InitiateForm()
                    Me.BringToFront()
                End If

            Else
                writeReport("Registration canceled by user", 0)
                Me.Close()
            End If

            ' Runs on every path that reaches here, including after Close has been requested
            ' above; a form already closed is not maximised, since that would show it again.
            AddHandlerToButtonControl(Panel1)
            If Not IsDisposed Then WindowState = FormWindowState.Maximized
        Catch ex As Exception
            writeReport("MainForm_Load - Error: " & ex.Message, -1)
        End Try
    End Sub

#End Region

End Class
