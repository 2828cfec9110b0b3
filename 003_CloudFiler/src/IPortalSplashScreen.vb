Imports Microsoft.VisualBasic.Logging
Imports AppSoap.BPSAUTH
Imports AppSoap
Imports System.Threading
Imports System.IO

''' <summary>
''' Splash form that runs the startup licence checks away from the UI thread. Load starts a worker
''' on InitiateSplash. That worker detects the proxy, lets CheckRegistryFile prepare and migrate the
''' per-product folder, and reads machine.ini through CheckLicenceDetails. It then validates or
''' re-registers the licence and compares licences with users. At the end it sets the shared flags
''' bApplicationCanLoad, bApplicationError, bUserExceeds or bRunAsDemo and calls DoneValidate.
''' Licence values pass between steps in _oLicenceBlob and in module-level fields such as sKey1,
''' sLicenceNo and slastProgramUsed.
''' </summary>
Public NotInheritable Class IPortalSplashScreen

    ''' <summary>
    ''' Created in InitiateSplash from the trimmed product name. It supplies the host URL, the
    ''' licence object, the proxy settings and every server query used below.
    ''' </summary>
    Dim oAuthClass As AppSoap.BPSAUTH.AuthInterface
    ''' <summary>
    ''' Licence data shared by every step. It is fetched from oAuthClass before CheckRegistryFile
    ''' runs, because that method and CheckLicenceDetails build every path from its PRODUCTNAME.
    ''' </summary>
    Dim _oLicenceBlob As AppSoap.ClientDetailsClass
    ''' <summary>
    ''' Registration dialog object. It is created only when a registration is needed and is handed
    ''' to oAuthClass through SETPRIVATECLASS.
    ''' </summary>
    Dim _oPrivateClass As AppSoap.PrivateClass

    ''' <summary>
    ''' Worker thread running InitiateSplash. DoneValidate clears this reference once startup is
    ''' finished.
    ''' </summary>
    Dim oThread As Thread
    ''' <summary>
    ''' User count from GetNumberOfUsers, kept as text and compared with the licence count through
    ''' NullToZero.
    ''' </summary>
    Dim _sNumberOfUsers As String = ""
    ''' <summary>
    ''' Licence number built from the three key parts joined with dashes, and sent with each server
    ''' query.
    ''' </summary>
    Dim _sLN As String = ""

    ''' <summary>
    ''' Captured when the form is constructed. It is looked up in control.xml to decide whether this
    ''' login is already recorded as a user, and written there when it is not.
    ''' </summary>
    Dim _sCurrentUserLogin As String = My.User.Name
    Dim _sCurrentMachineName As String = My.Computer.Name


    ''' <summary>
    ''' Runs on the UI thread. It resets the demo box, shows the version and computes the daily
    ''' trial token before the worker starts, so the worker never reads an unset token.
    ''' </summary>
    Private Sub IPortalSplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()

        ' InitiateSplash reads this box from the worker thread and takes the demo branch only when
        ' it is checked.
        Me.CheckBoxDemoVersion.CheckState = CheckState.Unchecked
        writeStartupLog("Loading, please wait ...", True)
        SetProgressText("Loading, please wait ...")

        ' Daily token derived only from today's day, month and year, so it keeps one value for the
        ' whole day. CheckTrialLicence compares the stored TrialSub value with it to decide
        ' whether this is a trial run.
        SPORKEVENT = CStr(Fix((Now.Day * Now.Day * Now.Month / 56 * Now.Month * Now.Year / 3) + Now.Year * Now.Year) * 22)

        ' Only the first two characters of the revision are shown, so a revision of 1234 displays
        ' as 12.
        Me.Version.Text = System.String.Format("Version {0}.{1}.{2}.{3}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, Microsoft.VisualBasic.Strings.Left(My.Application.Info.Version.Revision.ToString, 2))

        Me.ResumeLayout()
        ' The worker is started last, after layout resumes, so all label and token setup is
        ' finished before any check runs.
        Validate_Async()
    End Sub

    Private Sub Validate_Async()
        ' A new Thread is a foreground thread by default, so it keeps the process alive until
        ' InitiateSplash returns.
        oThread = New Thread(AddressOf Me.InitiateSplash)
        oThread.Start()
    End Sub


    '************************
    'SPlash Done successfully
    '************************
    Private Sub DoneValidate()

        ' Acts only when called from the worker thread, which InitiateSplash does as its last
        ' step. After a startup error it returns at once, because the error path has already
        ' logged the exit and written the footer. Otherwise it closes the startup log and invokes
        ' itself on the UI thread through FinishValidate, where InvokeRequired is False and the
        ' body is skipped. It then drops the thread reference.
        If Me.InvokeRequired Then
            If bApplicationError Then
                Exit Sub
            Else
                Dim d As New FinishValidate(AddressOf DoneValidate)
                writeStartupLog("Loading main interface now ...", False)
                writeStartupLog("Startup log terminated ...", False)
                WriteFooter("")

                ' Invoke blocks the worker until the UI thread has run the delegate, so the
                ' reference below is cleared only after that call returns.
                Me.Invoke(d)

                '*********************
                'Terminating Splash
                Try
                    ' Clears only the reference. The thread itself ends when InitiateSplash
                    ' returns, right after this method.
                    oThread = Nothing
                Catch ex As Exception
                    writeStartupLog("Error terminating ...", False)
                End Try

            End If

        End If

    End Sub

    'The method that will be called when
    'the thread is started.
    Private Sub InitiateSplash()

        ' Worker-thread body. Each phase logs to the startup log and to the splash label. Any
        ' exception inside the outer Try ends the licence work, shows a critical message and sets
        ' bApplicationError. Whatever happens, the flags are settled after the Try and
        ' DoneValidate is called, so the splash always reaches its finishing step.
        Dim sNewVersionResponse As String
        Dim sLastRunDate As String = ""
        ' Today's date in day/month/year text, parsed with CDate for comparison with the stored
        ' last-used date and the startup log date.
        Dim sTodayRunDate As String = Now.ToString("dd/MM/yyyy")
        Dim bIsRunningNewDay As Boolean = False
        Dim oWebProxy As Net.IWebProxy = Nothing
        Dim oExistingProxyUrl As System.Uri = Nothing
        Dim bProxyByPassed As Net.IWebProxy
        Dim bProxyByPassValue As Boolean = False
        Dim oUri As System.Uri

        Dim uri As Net.WebProxy = Nothing
        Dim oValue As Xml.XmlNode
        Dim sDbFolderPath As String = ""
        Dim sAppProductName As String

        Try
            SetProgressText("Checking required file(s) ...")
            writeStartupLog("Checking required file(s) ...", False)
            ' Keeps the text before the first capital V, so a product name "Filer V3" becomes
            ' "Filer " and then "Filer" once trimmed.
            sAppProductName = My.Application.Info.ProductName.Split("V"c)(0)
            oAuthClass = New AppSoap.BPSAUTH.AuthComClass(Trim(sAppProductName))

            '********************************************************************************
            'Detecting PROXY server settings
            Try
                SetProgressText("Detecting proxy setting ...")
                writeStartupLog("Detecting proxy setting ...", False)
                ' GetProxy returns the destination URI itself when no proxy applies, and the
                ' equality test below relies on that.
                oWebProxy = Net.WebRequest.GetSystemWebProxy()
                oExistingProxyUrl = oWebProxy.GetProxy(New Uri(oAuthClass.GETHOSTURL))
                If oExistingProxyUrl.Equals(New Uri(oAuthClass.GETHOSTURL)) Then
                    'No proxy ...!
                    writeStartupLog("No Proxy detected  ...", False)
                Else
                    writeStartupLog("Proxy detected using: " & oWebProxy.GetProxy(New Uri(oAuthClass.GETHOSTURL)).AbsoluteUri.ToString & "  ...", False)
                    ' The proxy address found for the host URL is passed to oAuthClass as server
                    ' and port before ConnectByProxy is called.
                    oAuthClass.USEPROXYSERVER = True
                    oAuthClass.PROXYSERVER = oWebProxy.GetProxy(New Uri(oAuthClass.GETHOSTURL)).AbsoluteUri.ToString
                    ' A proxy URI on its scheme's default port is given port 80. Otherwise the
                    ' port is read from the URI, for example 8080 from a proxy address ending in
                    ' :8080.
                    If oWebProxy.GetProxy(New Uri(oAuthClass.GETHOSTURL)).IsDefaultPort Then
                        'Default port...
                        oAuthClass.PROXYPORT = 80
                    Else
                        'Find non-default port
                        oUri = New Uri(oWebProxy.GetProxy(New Uri(oAuthClass.GETHOSTURL)).AbsoluteUri.ToString)
                        oAuthClass.PROXYPORT = oUri.Port
                    End If

                    SetProgressText("Configuring proxy connection ...")
                    writeStartupLog("Configuring proxy connection ...", False)

                    ' The proxy and main-server results are only logged and shown. A failure here
                    ' does not stop startup.
                    bProxyByPassValue = oAuthClass.ConnectByProxy()
                    If bProxyByPassValue Then
                        SetProgressText("Proxy connection ...configured")
                        writeStartupLog("Proxy connection ...configured", False)
                    Else
                        SetProgressText("Proxy connection ...failed")
                        writeStartupLog("Proxy connection ...failed", False)
                    End If

                    bProxyByPassValue = oAuthClass.CheckConnection("JALVONIX")
                    If bProxyByPassValue Then
                        SetProgressText("Main server connection ...configured")
                        writeStartupLog("Main server connection ...configured", False)
                    Else
                        SetProgressText("Main server connection ...failed")
                        writeStartupLog("Main server connection ...failed", False)
                    End If

                    SetProgressText("Continue loading ....")
                    writeStartupLog("Continue loading ....", False)
                End If

            Catch ex As Exception
                ' Any proxy detection error is logged and swallowed, so the licence checks still
                ' run without proxy settings.
                writeStartupLog("Proxy detection error: " & ex.Message, False)
            End Try
            '********************************************************************************

            _oLicenceBlob = oAuthClass.GETLICCENCEOBJECT()

            ' CheckRegistryFile returns False only after it has caught an exception. In that case
            ' all licence work below is skipped, and because no error flag is set here, the flags
            ' section after the Try still marks the application as loadable.
            If CheckRegistryFile() Then
                If Me.CheckBoxDemoVersion.CheckState = CheckState.Unchecked Then
                    'Check the licence serial number if
                    'the user is licenced or not
                    SetProgressText("Fetching licence details ...")
                    writeStartupLog("Fetching licence details ...", False)
                    ' False means machine.ini held no registration and no valid trial, so the
                    ' registration dialog is shown. True means stored details exist, and they are
                    ' checked against the server in the Else branch.
                    If CheckLicenceDetails() = False Then
                        _oPrivateClass = New AppSoap.PrivateClass

                        SetProgressText("Validating licence ...")
                        writeStartupLog("Validating licence ...", False)
                        ' The dialog object is attached to oAuthClass before InitiateStub is
                        ' called. Afterwards DIALOGRESULTS and PRODUCTVALIDATED decide the branch.
                        oAuthClass.SETPRIVATECLASS = _oPrivateClass
                        _oPrivateClass.InitiateStub()

                        ' OK with a validated product saves the new details. OK without validation
                        ' saves nothing and continues. Any other dialog result marks the
                        ' registration as cancelled, which later sets bApplicationError.
                        If _oPrivateClass.DIALOGRESULTS = Windows.Forms.DialogResult.OK Then
                            If oAuthClass.PRODUCTVALIDATED = True Then
                                SetProgressText("Licence validated ...")
                                writeStartupLog("Licence validated ...", False)
                                'Get the new data and save in the LicenceBlob
                                Try
                                    SetProgressText("Validating users ...")
                                    writeStartupLog("Validating users ...", False)

                                    ' Saves every licence field to machine.ini under the Product
                                    ' section, and CheckLicenceDetails reads the same keys back on
                                    ' the next start. Errors while writing are swallowed by the
                                    ' empty Catch.
                                    If _oLicenceBlob IsNot Nothing Then
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegApplicationTitle", _oLicenceBlob.PRODUCTNAME)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegELLERAClientName", _oLicenceBlob.REGISTRANTNAME)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegEmailAdd", _oLicenceBlob.REGISTRANTEMAIL)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid1", _oLicenceBlob.LICENCEPARTONE)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid2", _oLicenceBlob.LICENCEPARTTWO)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid3", _oLicenceBlob.LICENCEPARTTHREE)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Licences", _oLicenceBlob.NUMBEROFLICENCE)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Licenced Document Types", _oLicenceBlob.LICENCEDOCUMENTTYPE)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Terminal Server", _oLicenceBlob.ISTERMINALSERVER.ToString)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "TrialSub", _oLicenceBlob.TODAYRUNASTRIAL.ToString)
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "LastUsed", Now.ToString("dd/MMM/yyyy"))
                                        INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "AppPath", System.Windows.Forms.Application.ExecutablePath)
                                    End If
                                    writeStartupLog("Validated, contine loading ...", False)
                                Catch ex As Exception
                                End Try
                            End If
                        Else
                            bRegistrationCancel = True
                        End If
                    Else

                        SetProgressText("Validating licence, please wait ...")
                        writeStartupLog("Validating licence, please wait ...", False)

                        ' Trial runs skip the server round trip entirely and are marked as
                        ' loadable.
                        If bTodayRunAsTrial = False Then

                            Try
                                ' The three key parts come from machine.ini through
                                ' CheckLicenceDetails.
                                _sLN = sKey1 & "-" & sKey2 & "-" & sKey3
                                writeStartupLog("Validating licence number: " & _sLN, False)

                                ' New-day rule. Any of these counts as a new day: a missing
                                ' LastUsed value, a LastUsed date that differs from today, or,
                                ' when LastUsed is today, a startup log dated another day. An
                                ' empty log date on the LastUsed day counts as the same day.
                                If slastProgramUsed = "" Then
                                    'Record doesn't exist, never has been written
                                    bIsRunningNewDay = True
                                ElseIf CDate(slastProgramUsed) <> CDate(sTodayRunDate) Then
                                    'This is a new day
                                    bIsRunningNewDay = True
                                Else
                                    'Running same day check its log file date
                                    If sLastStartupLogFileDate <> "" Then
                                        If CDate(sTodayRunDate) = CDate(sLastStartupLogFileDate) Then
                                            'This is same day no nothing
                                        Else
                                            'This is new day
                                            bIsRunningNewDay = True

                                        End If
                                    End If

                                End If
                                ' The server is queried only on the first run of a day. Later runs
                                ' that day keep the licence count cached in machine.ini, as
                                ' assigned just below.
                                If bIsRunningNewDay Then
                                    SetProgressText("Contacting server, please wait ...")
                                    writeStartupLog("Contacting server, please wait ...", False)

                                    ' A reply of "0" means the server could not be reached, so the
                                    ' backup is tried next. If the backup also replies "0", the
                                    ' exception is caught by this block's handler, which logs and
                                    ' shows it and lets startup continue.
                                    sNewVersionResponse = ""
                                    sNewVersionResponse = oAuthClass.CheckConnection("JALVONIX")
                                    If sNewVersionResponse = "0" Then
                                        writeStartupLog("Primary server connection failed!, contacting backup server, please wait ...", False)
                                        sNewVersionResponse = ""
                                        sNewVersionResponse = oAuthClass.CheckConection("ELLERA")
                                        If sNewVersionResponse = "0" Then
                                            writeStartupLog("Backup server connection failed!, Licence validation error, cannot contacting Paper Buster server ...", False)
                                            SetProgressText("Licence validation error, cannot contacting Paper Buster server ...")
                                            Throw New Exception(sNewVersionResponse)
                                        End If
                                    End If

                                    SetProgressText("Getting licence details, please wait ...")
                                    writeStartupLog("Connection established, Getting licence details, please wait ...", False)
                                    '***********************************************
                                    'Get the document type value number
                                    Try
                                        ' Each server query sits in its own Try, so a failed query
                                        ' leaves only that field at the value CheckLicenceDetails
                                        ' loaded.
                                        _oLicenceBlob.LICENCEDOCUMENTTYPE = oAuthClass.ClientNumberOfDocTypes(Trim(sProductName.Split("V"c)(0)), sRegName, sRegEmail, _sLN, "").ToString
                                    Catch ex As Exception

                                    End Try
                                    '***********************************************

                                    '***********************************************
                                    'Get the number of licence per customers
                                    Try
                                        _oLicenceBlob.NUMBEROFLICENCE = oAuthClass.ClientNumberOfLicence(Trim(_oLicenceBlob.PRODUCTNAME.Split("V"c)(0)), _oLicenceBlob.REGISTRANTNAME, _oLicenceBlob.REGISTRANTEMAIL, _sLN, "").ToString
                                    Catch ex As Exception

                                    End Try
                                    '***********************************************

                                    '***********************************************
                                    'Get if client allowed to run in terminal
                                    Try
                                        _oLicenceBlob.ISTERMINALSERVER = oAuthClass.ClientIsTerminal(Trim(_oLicenceBlob.PRODUCTNAME.Split("V"c)(0)), _oLicenceBlob.REGISTRANTNAME, _oLicenceBlob.REGISTRANTEMAIL, _sLN, "").ToString
                                    Catch ex As Exception

                                    End Try
                                    '***********************************************

                                    INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "LastUsed", Now.ToString("dd/MM/yyyy"))

                                    ' Exit Try leaves the block at once and skips the cached-count
                                    ' assignment below, since fresh values were just fetched.
                                    Exit Try
                                End If

                                If Not bIsRunningNewDay Then
                                    ' On a same-day run, the licence count read from machine.ini
                                    ' is reused as the licence count.
                                    _oLicenceBlob.NUMBEROFLICENCE = sLicenceNo
                                End If
                            Catch ex As Exception
                                ' Errors in the server check are reported but not rethrown, so
                                ' startup carries on to the user check with whatever values were
                                ' set.
                                writeStartupLog("Unknown error, please contact Northwind Software on (03)5550 1234 or email helpdesk@northwind.example", False)
                                writeStartupLog("Error: " & ex.Message, False)
                                MsgBox(ex.Message)
                            End Try

                            SetProgressText("Loading licence details, please wait ...")
                            writeStartupLog("Loading licence details, please wait ...", False)

                        ElseIf bTodayRunAsTrial = True Then
                            bApplicationCanLoad = True
                        End If
                    End If
                    ' A cancelled registration from either dialog branch skips the user check and
                    ' ends in the ElseIf below, which sets bApplicationError.
                    If bRegistrationCancel = False Then

                        SetProgressText("Checking trial licence status, please wait ...")
                        writeStartupLog("Checking trial licence status ...", False)
                        ' With Or both sides are evaluated. The user count is checked when today
                        ' is not a trial run or when no trial value is stored.
                        If bTodayRunAsTrial = False Or _oLicenceBlob.TODAYRUNASTRIAL = "" Then
                            SetProgressText("Trial licence status: " & bTodayRunAsTrial.ToString)
                            writeStartupLog("Trial licence status: " & bTodayRunAsTrial.ToString, False)
                            SetProgressText("Optimising components, please wait ...")
                            writeStartupLog("Retrieving number of user ...", False)
                            _sNumberOfUsers = GetNumberOfUsers()
                            sLastRunDate = _sNumberOfUsers
                            ' A count of -1 from GetNumberOfUsers is treated as a corrupt control
                            ' file. The outer handler recognises this message by its text and
                            ' starts the admin program.
                            If _sNumberOfUsers = -1 Then
                                Throw New Exception("Control file corrupted!" & vbNewLine & "Please re-run Cloud Filer Admin.exe and SAVE the setting again" & vbNewLine & "Or please contact Northwind Software on (03)5550 1234 or email helpdesk@northwind.example")
                            End If


                            ' An empty or zero licence count is treated as exceeded and sends the
                            ' user to re-registration.
                            If _oLicenceBlob.NUMBEROFLICENCE = "" Or _oLicenceBlob.NUMBEROFLICENCE = "0" Then
                                SetProgressText("Number of user exceeded the number of user allowed per licence!")
                                writeStartupLog("Number of user exceeded the number of user allowed per licence!", False)
                                SetProgressText("Enter new licence!")
                                writeStartupLog("Enter new licence!", False)

                                ' Reuses the dialog object from an earlier registration in this
                                ' run, or creates one. It then branches on DIALOGRESULTS the same
                                ' way as the first registration branch.
                                If _oPrivateClass Is Nothing Then
                                    _oPrivateClass = New AppSoap.PrivateClass
                                End If


                                If _oPrivateClass.DIALOGRESULTS = Windows.Forms.DialogResult.OK Then
                                    If oAuthClass.PRODUCTVALIDATED = True Then
                                        SetProgressText("Licence validated ...")
                                        writeStartupLog("Licence validated ...", False)
                                        'Get the new data and save in the LicenceBlob
                                        Try
                                            SetProgressText("Validating users ...")
                                            writeStartupLog("Validating users ...", False)

                                            ' Same Product section writes as in the first
                                            ' registration branch, keeping machine.ini in step
                                            ' with the validated licence.
                                            If _oLicenceBlob IsNot Nothing Then
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegApplicationTitle", _oLicenceBlob.PRODUCTNAME)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegELLERAClientName", _oLicenceBlob.REGISTRANTNAME)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegEmailAdd", _oLicenceBlob.REGISTRANTEMAIL)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid1", _oLicenceBlob.LICENCEPARTONE)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid2", _oLicenceBlob.LICENCEPARTTWO)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid3", _oLicenceBlob.LICENCEPARTTHREE)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Licences", _oLicenceBlob.NUMBEROFLICENCE)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Licenced Document Types", _oLicenceBlob.LICENCEDOCUMENTTYPE)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Terminal Server", _oLicenceBlob.ISTERMINALSERVER.ToString)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "TrialSub", _oLicenceBlob.TODAYRUNASTRIAL.ToString)
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "LastUsed", Now.ToString("dd/MMM/yyyy"))
                                                INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "AppPath", System.Windows.Forms.Application.ExecutablePath)
                                            End If
                                            SetProgressText("Validated, continue loading ...")
                                            writeStartupLog("Validated, continue loading ...", False)
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Else
                                    bRegistrationCancel = True
                                End If
                            Else
                                SetProgressText("Validating number of user per licence ...")
                                writeStartupLog("Validating number of user per licence ...", False)

                                ' Passes when the licence count is greater than or equal to the
                                ' user count, with both passed through NullToZero. For example, 5
                                ' licences pass with 3 or 5 users and fail with 6, which sets
                                ' bUserExceeds.
                                If NullToZero(_oLicenceBlob.NUMBEROFLICENCE) > NullToZero(_sNumberOfUsers) Or NullToZero(_oLicenceBlob.NUMBEROFLICENCE) = NullToZero(_sNumberOfUsers) Then
                                    SetProgressText("Number of user per licence sufficient. Thank you")
                                    writeStartupLog("Number of user per licence sufficient. Thank you", False)
                                    'this code added in 2.8.x to relocate the folder

                                    sDbFolderPath = INIRead(System.IO.Path.Combine(New String() {_sConfigDefaultPath, "config.ini"}), "General", "portal", "")
                                    ' One-time move. A control.xml found in the folder named by
                                    ' the portal key is copied over any copy in the systemsettings
                                    ' folder and then deleted, so later starts find no source file
                                    ' and skip this step.
                                    If sDbFolderPath <> "" Then
                                        If System.IO.File.Exists(System.IO.Path.Combine(New String() {sDbFolderPath, "control.xml"})) Then
                                            System.IO.File.Copy(System.IO.Path.Combine(New String() {sDbFolderPath, "control.xml"}), System.IO.Path.Combine(New String() {INIRead(System.IO.Path.Combine(New String() {_sConfigDefaultPath, "config.ini"}), "General", "systemsettings", ""), "control.xml"}), True)
                                            System.IO.File.Delete(System.IO.Path.Combine(New String() {sDbFolderPath, "control.xml"}))
                                        End If
                                    End If
                                    'above code added in 2.8.x to relocate the folder

                                    sDbFolderPath = INIRead(System.IO.Path.Combine(New String() {_sConfigDefaultPath, "config.ini"}), "General", "systemsettings", "")
                                    ' The user list lives in control.xml in the systemsettings
                                    ' folder. When no node matches this login, the login is added
                                    ' under Config/Users together with this machine's name.
                                    oValue = GetNodeWithInnerText(System.IO.Path.Combine(New String() {sDbFolderPath, "control.xml"}), _sCurrentUserLogin)
                                    If oValue Is Nothing Then
                                        WriteXMLNode(System.IO.Path.Combine(New String() {sDbFolderPath, "control.xml"}), "Config", "Users", New String() {"UName," & _sCurrentUserLogin, "Machine," & _sCurrentMachineName})
                                    End If

                                    Try
                                        sNewVersionResponse = ""
                                        ' Only the exact reply "validated" counts as saved.
                                        ' Anything else is logged as not saved, without stopping
                                        ' startup.
                                        sNewVersionResponse = oAuthClass.SaveRegistration()
                                        If sNewVersionResponse = "validated" Then
                                            SetProgressText("New licence details are saved")
                                            writeStartupLog("New licence details are saved", False)
                                        Else
                                            Throw New Exception("sErr")
                                        End If
                                    Catch ex As Exception
                                        writeStartupLog("Error saving New licence details, status: NOT saved", False)
                                        writeStartupLog("Error: " & ex.Message, False)
                                    End Try
                                Else
                                    SetProgressText("Number of user per licence exceeded the number allowed per licence")
                                    writeStartupLog("Number of user per licence exceeded the number allowed per licence", False)
                                    writeStartupLog("Please contact Northwind Software on (03)5550 1234 or email helpdesk@northwind.example for new licence", False)
                                    ' Exceeding the count does not block loading, because the
                                    ' flags section after the Try turns bUserExceeds into
                                    ' bApplicationCanLoad.
                                    bUserExceeds = True

                                End If

                                ' Compares the current licence count with the one stored in
                                ' machine.ini and only logs any increase or decrease.
                                If _oLicenceBlob.NUMBEROFLICENCE > sLicenceNo Then
                                    SetProgressText("Number of user per licence has been increased")
                                    writeStartupLog("Your number of licence has been increased", False)
                                    writeStartupLog("Current No. of Licence  : " & _sNumberOfUsers, False)
                                    writeStartupLog("Increased No. of Licence: " & _oLicenceBlob.NUMBEROFLICENCE, False)
                                ElseIf _oLicenceBlob.NUMBEROFLICENCE < sLicenceNo Then
                                    SetProgressText("Number of user per licence has been decreased")
                                    writeStartupLog("Your number of licence has been decreased", False)
                                    writeStartupLog("Current No. of Licence  : " & _sNumberOfUsers, False)
                                    writeStartupLog("Downgrade No. of Licence: " & _oLicenceBlob.NUMBEROFLICENCE, False)
                                End If

                            End If
                        End If
                    ElseIf bRegistrationCancel Then
                        SetProgressText("User canceled registration process ...")
                        writeStartupLog("User canceled registration process ...", False)
                        ' Setting the error flag makes DoneValidate return early and the flags
                        ' section log the exit.
                        bApplicationError = True

                    End If
                ElseIf Me.CheckBoxDemoVersion.CheckState = CheckState.Checked Then
                    SetProgressText("Warning you are using DEMO VERSION !!!")
                    writeStartupLog("Warning you are using DEMO VERSION", False)
                    writeStartupLog("UNAUTHORISED USE OF THIS VERSION WILL BE PROSECUTED!!!", False)

                    writeStartupLog("^^ FABRIKAM ARE WATCHING WHAT YOU ARE DOING ^^", False)

                    ' True means today is past the demo limit date, which stops startup through
                    ' the outer handler. Otherwise the run is flagged as a loadable demo.
                    If CheckDEMODExpiryDate() Then
                        Throw New ApplicationException("YOUR DEMO VERSION IS EXPIRED!!!" & vbNewLine & "Please contact Fabrikam Developer on (03)5550 5678 or Email developer@northwind.example with this error")
                    Else
                        bApplicationCanLoad = True
                        bRunAsDemo = True
                    End If

                End If
            End If
        Catch ex As Exception
            ' A critical box with only an OK button returns Ok once dismissed, so this block runs
            ' for every caught error.
            If MsgBox(ex.Message, MsgBoxStyle.Critical, "Application error") = MsgBoxResult.Ok Then
                ' Matches the corrupt-control-file message thrown above and starts the admin
                ' executable from the application folder. A failed start is ignored.
                If ex.Message.Contains("Control file corrupted!") Then
                    Try
                        System.Diagnostics.Process.Start(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Cloud Filer Admin.exe"))
                    Catch exe As Exception

                    End Try
                End If
                writeStartupLog("Application error, " & ex.Message, False)
                bApplicationError = True
            End If

        End Try


        ' Order matters. An exceeded user count is checked first and still lets the application
        ' load even when an error flag is set. Otherwise an error logs the exit and writes the
        ' footer, and any other outcome marks the application as loadable.
        If bUserExceeds Then
            bUserExceeds = True
            bApplicationCanLoad = True
        ElseIf bApplicationError Then
            'application error occurred

            writeStartupLog("Application Exited ...", False)
            WriteFooter("")
        ElseIf bApplicationError = False Then
            writeStartupLog("Everything looks good, continue loading ...", False)
            bApplicationCanLoad = True
        End If

        ' Called last on the worker thread, so DoneValidate always sees the settled flags.
        DoneValidate()

    End Sub

    ''' <summary>
    ''' Callable from any thread. On the worker it re-enters itself on the UI thread through the
    ''' UpdateProgress delegate, and because Invoke waits, messages appear in call order. On the UI
    ''' thread it sets the label, and Refresh repaints it at once.
    ''' </summary>
    Public Sub SetProgressText(ByVal intext As String)
        Dim oSplashScreen As IPortalSplashScreen
        Dim oDialog As IPortalSplashScreen.UpdateProgress
        If Me.InvokeRequired Then

            oSplashScreen = Me
            oDialog = AddressOf SetProgressText
            oSplashScreen.Invoke(oDialog, New Object() {[intext]})

        Else
            Me.lblProgress.Text = [intext]
            Me.lblProgress.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Prepares the per-product folder under _sBPSDefaultPath before licence details are read. It
    ''' creates the folder, then either brings machine.ini and config.ini over from an older-named
    ''' product folder or creates an empty machine.ini. After that it moves data out of the folder
    ''' under _sOldBPSDefaultPath. Any exception shows a message, requests the form to close and
    ''' returns False.
    ''' </summary>
    Private Function CheckRegistryFile() As Boolean
        Try
            Dim sConString As String
            Dim sConDate As String
            Dim bLegacy As Boolean = False
            Dim sDetectedProductName As String = ""
            Dim sFoundProductPath As String = ""
            Dim iWordCount As Integer
            Dim sLocationFolder As String = ""


            SetProgressText("getting licence details ...")
            writeStartupLog("getting licence details ...", False)

            If Not (System.IO.Directory.Exists(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME}))) Then
                SetProgressText("Creating required location ...")
                writeStartupLog("Creating required location ...", False)
                System.IO.Directory.CreateDirectory(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME}))
            Else
                SetProgressText("Found required location ...")
                writeStartupLog("Found required location ...", False)
            End If


            SetProgressText("Locating required information ...")
            writeStartupLog("Locating required information ...", False)
            If Not (System.IO.File.Exists(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}))) Then
                ' When machine.ini is missing, the product name's third word is removed to match
                ' folders of earlier product names. For "Alpha Beta Gamma" the search text becomes
                ' "Alpha Beta " with a trailing space. Replace removes every occurrence of that
                ' word, and names of one or two words are used unchanged.
                iWordCount = Split(_oLicenceBlob.PRODUCTNAME, " ").Count

                If iWordCount > 2 Then
                    sDetectedProductName = Replace(_oLicenceBlob.PRODUCTNAME, Split(_oLicenceBlob.PRODUCTNAME, " ")(2), "")
                Else
                    sDetectedProductName = _oLicenceBlob.PRODUCTNAME
                End If

                ' Takes the first folder whose path contains the search text and which holds a
                ' machine.ini. The product folder created above never matches, because this branch
                ' runs only while it lacks machine.ini.
                For Each sFoundProductPath In System.IO.Directory.GetDirectories(_sBPSDefaultPath)
                    If sFoundProductPath.Contains(sDetectedProductName) Then
                        If System.IO.File.Exists(System.IO.Path.Combine(New String() {sFoundProductPath, "machine.ini"})) Then
                            SetProgressText("Found old version location ...")
                            writeStartupLog("Found old version location ...", False)
                            bLegacy = True
                            sLocationFolder = sFoundProductPath
                            Exit For
                        End If

                    End If
                Next

                ' Both files are copied with overwrite before the old folder is deleted
                ' recursively. A failed delete is only logged, since the data is already copied.
                If bLegacy Then
                    SetProgressText("Transfering required information to new location ...")
                    writeStartupLog("Transfering required information to new location ...", False)

                    If System.IO.File.Exists(CheckDirectory(sLocationFolder) & "machine.ini") Then
                        System.IO.File.Copy(CheckDirectory(sLocationFolder) & "machine.ini", CheckDirectory(CheckDirectory(_sBPSDefaultPath) & _oLicenceBlob.PRODUCTNAME) & "machine.ini", True)
                    End If
                    If System.IO.File.Exists(CheckDirectory(sLocationFolder) & "config.ini") Then
                        System.IO.File.Copy(CheckDirectory(sLocationFolder) & "config.ini", CheckDirectory(CheckDirectory(_sBPSDefaultPath) & _oLicenceBlob.PRODUCTNAME) & "config.ini", True)
                    End If

                    Try
                        System.IO.Directory.Delete(sLocationFolder, True)
                        SetProgressText("Previous version information removed ...")
                        writeStartupLog("Previous version information removed ...", False)
                    Catch ex As Exception
                        SetProgressText("Can not remove previous version information ...")
                        writeStartupLog("Can not remove previous version information ...", False)
                    End Try

                Else
                    SetProgressText("Not found required information ...")
                    writeStartupLog("Not found required information ...", False)
                    ' Close releases the handle at once, so the INIRead and INIWrite calls that
                    ' follow can open the new empty file.
                    System.IO.File.Create(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"})).Close()

                End If
            End If

            ' The old-location step runs only while a product folder exists under
            ' _sOldBPSDefaultPath. After copying, that folder is renamed with a " Backup" suffix,
            ' so once the rename succeeds later starts skip this step.
            SetProgressText("Locating and Transfering required information from OLD location to NEW location ...")
            writeStartupLog("Locating and Transfering required information from OLD location to NEW location ...", False)

            'convert old db file store in document location to here
            If System.IO.Directory.Exists(System.IO.Path.Combine(New String() {_sOldBPSDefaultPath, _oLicenceBlob.PRODUCTNAME})) Then
                SetProgressText("OLD location FOUND processing reloaction to NEW location ...")
                writeStartupLog("OLD location FOUND processing reloaction to NEW location ...", False)
                'found existing db file
                If System.IO.Directory.Exists(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME})) Then
                    SetProgressText("Locating and Transfering required information from OLD location to NEW location ...")
                    writeStartupLog("Locating and Transfering required information from OLD location to NEW location ...", False)
                    Try
                        ' The old startup log is deleted first, so the copy loop below does not
                        ' overwrite the startup log in the new folder.
                        If System.IO.File.Exists(System.IO.Path.Combine(New String() {_sOldBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "CloudFiler_Startup.log"})) Then
                            System.IO.File.Delete(System.IO.Path.Combine(New String() {_sOldBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "CloudFiler_Startup.log"}))
                        End If
                        'copy all file
                        For Each sConString In System.IO.Directory.GetFiles(System.IO.Path.Combine(New String() {_sOldBPSDefaultPath, _oLicenceBlob.PRODUCTNAME}))
                            ' Each file copy has its own Try, so a failing file is skipped while
                            ' the others still copy over existing files.
                            Try
                                System.IO.File.Copy(System.IO.Path.Combine(New String() {_sOldBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, New System.IO.FileInfo(sConString).Name}), System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, New System.IO.FileInfo(sConString).Name}), True)
                            Catch ex As Exception

                            End Try
                        Next

                        'copy folder
                        For Each sConString In System.IO.Directory.GetDirectories(System.IO.Path.Combine(New String() {_sOldBPSDefaultPath, _oLicenceBlob.PRODUCTNAME}))
                            sConDate = New System.IO.DirectoryInfo(sConString).Name
                            Try
                                ' CopyDirectory with overwrite set merges each old subfolder into
                                ' the matching folder under the new product path.
                                My.Computer.FileSystem.CopyDirectory(System.IO.Path.Combine(New String() {_sOldBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, sConDate}), System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, sConDate}), True)
                            Catch ex As Exception

                            End Try
                        Next
                        SetProgressText("Relocation successful ...")
                        writeStartupLog("Relocation successful ...", False)
                    Catch ex As Exception
                        MsgBox("Cannot relocate OLD configuration folder to NEW location", MsgBoxStyle.OkOnly)
                        writeStartupLog("Cannot relocate OLD configuration folder to NEW location ...", False)
                    End Try
                    Try
                        ' RenameDirectory takes only a new name, not a path, so the renamed folder
                        ' stays under _sOldBPSDefaultPath.
                        My.Computer.FileSystem.RenameDirectory(System.IO.Path.Combine(New String() {_sOldBPSDefaultPath, _oLicenceBlob.PRODUCTNAME}), _oLicenceBlob.PRODUCTNAME & " Backup")
                        SetProgressText("Old configuration folder renamed to ..." & _oLicenceBlob.PRODUCTNAME & " Backup")
                        writeStartupLog("Old configuration folder renamed to ..." & _oLicenceBlob.PRODUCTNAME & " Backup", False)
                    Catch ex As Exception
                        MsgBox("Cannot rename OLD configuration to NEW name", MsgBoxStyle.OkOnly)
                        writeStartupLog("Cannot rename OLD configuration to NEW name ...", False)
                    End Try
                End If
            End If
            SetProgressText("Found required information location ...")
            writeStartupLog("Found required information location ...", False)
            Return True
        Catch ex As Exception
            ' Exit Function returns the Boolean default False, which makes InitiateSplash skip all
            ' licence work.
            MsgBox(ex.Message)
            Me.Close()
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' Loads the stored licence from machine.ini into module-level fields and into _oLicenceBlob.
    ''' It returns False only when no trial is valid and every registration field is empty with a
    ''' licence count of "0". In every other case it returns True, including after an exception,
    ''' which is only shown in a message box.
    ''' </summary>
    Private Function CheckLicenceDetails() As Boolean

        Dim bIsUserLicenced As Boolean = False

        Try

            SetProgressText("Validating licence ...")
            writeStartupLog("Validating licence ...", False)
            ' If machine.ini is missing, the module-level fields keep their earlier values and are
            ' still copied into _oLicenceBlob below.
            If System.IO.File.Exists(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"})) Then
                sProductName = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegApplicationTitle", My.Application.Info.ProductName)
                ' The licence object's product name wins over the stored title, so paths and
                ' server queries all use one name.
                If sProductName <> _oLicenceBlob.PRODUCTNAME Then
                    sProductName = _oLicenceBlob.PRODUCTNAME
                End If
                sRegName = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegELLERAClientName", "")
                sRegEmail = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "RegEmailAdd", "")
                sKey1 = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid1", "")
                sKey2 = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid2", "")
                sKey3 = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Regid3", "")
                sLicenceNo = NullToZero(INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Licences", ""))
                sDocType = NullToZero(INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Licenced Document Types", ""))
                sTS = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "Terminal Server", "0")
                sTodayRunAsTrial = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "TrialSub", "")
                slastProgramUsed = INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "LastUsed", "")

                ' AppPath is written only when the key is missing or empty, so an existing value
                ' is never replaced here.
                If INIRead(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "AppPath", "") = "" Then
                    INIWrite(System.IO.Path.Combine(New String() {_sBPSDefaultPath, _oLicenceBlob.PRODUCTNAME, "machine.ini"}), "Product", "AppPath", System.Windows.Forms.Application.ExecutablePath)
                End If
            End If

            If _oLicenceBlob IsNot Nothing Then
                With _oLicenceBlob
                    .REGISTRANTEMAIL = sRegEmail
                    .REGISTRANTNAME = sRegName
                    .PRODUCTNAME = sProductName
                    .LICENCEPARTONE = sKey1
                    .LICENCEPARTTWO = sKey2
                    .LICENCEPARTTHREE = sKey3
                    .LICENCEDOCUMENTTYPE = sDocType
                    .ISTERMINALSERVER = sTS
                    .TODAYRUNASTRIAL = sTodayRunAsTrial
                End With
            End If
            ' The trial check runs only when TrialSub holds a value, which also keeps empty text
            ' away from CDbl in CheckTrialLicence.
            If sTodayRunAsTrial <> "" Then
                writeStartupLog("Checking Trial Licence ...", False)
                bIsUserLicenced = CheckTrialLicence()
                writeStartupLog("Trial licence status: " & bIsUserLicenced.ToString, False)

            End If

            If bIsUserLicenced = False Then
                writeStartupLog("Checking licence status: " & bIsUserLicenced.ToString(), False)
                ' The not-licensed result needs all five text fields empty and the count equal to
                ' "0". Any single stored value counts as licensed.
                If sRegName = "" And sRegEmail = "" And sKey1 = "" And sKey2 = "" And sKey3 = "" And sLicenceNo = "0" Then
                    writeStartupLog("Licence status: Not licenced", False)
                    Return False

                End If
            End If

            writeStartupLog("Licence status        : Licenced", False)
            writeStartupLog("Licenced to           : " & sRegName, False)
            writeStartupLog("Email                 : " & sRegEmail, False)
            writeStartupLog("Licence Number        : " & sKey1 & "-" & sKey2 & "-" & sKey3, False)
            writeStartupLog("Current No. of Licence: " & sLicenceNo, False)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Takes the stored trial value and sets bTodayRunAsTrial when it equals today's SPORKEVENT
    ''' token. The same constant is added to both sides, so this is an equality test of the two
    ''' numbers. A mismatch leaves the flag as it was instead of clearing it.
    ''' </summary>
    Private Function CheckTrialLicence() As Boolean
        If _oLicenceBlob.TODAYRUNASTRIAL <> "" Then
            sTodayRunAsTrial = _oLicenceBlob.TODAYRUNASTRIAL
        End If

        If CDbl(sTodayRunAsTrial) + 77 = CDbl(SPORKEVENT) + 77 Then
            bTodayRunAsTrial = True
        End If

        Return bTodayRunAsTrial

    End Function


    ''' <summary>
    ''' Returns True when today is later than the demo limit held in _sDemoMaxDate, so the limit day
    ''' itself still counts as valid. Today is reduced to a date without time by formatting it with
    ''' the current short date pattern and parsing it back with CDate.
    ''' </summary>
    Private Function CheckDEMODExpiryDate() As Boolean
        Dim oDemoDate As Date
        Dim theDate As Date = CDate(Now.ToString(System.Globalization.DateTimeFormatInfo.CurrentInfo.ShortDatePattern.ToString))

        ' These console lines write the culture's date settings for diagnosing date parsing and do
        ' not affect the result.
        Console.WriteLine("System.Globalization.CultureInfo.CurrentUICulture: " & System.Globalization.CultureInfo.CurrentUICulture.DateTimeFormat.ShortDatePattern())
        Console.WriteLine("System.Globalization.RegionInfo.CurrentRegion: " & System.Globalization.RegionInfo.CurrentRegion.EnglishName)
        Console.WriteLine("System.Globalization.DateTimeFormatInfo.CurrentInfo.ShortDatePattern: " & System.Globalization.DateTimeFormatInfo.CurrentInfo.ShortDatePattern.ToString)
        Console.WriteLine("System.Globalization.DateTimeFormatInfo.InvariantInfo.ShortDatePatter: " & System.Globalization.DateTimeFormatInfo.InvariantInfo.ShortDatePattern.ToString)

        ' The limit text is split on slashes and read as day, month and year in that order, so the
        ' third part is the year and the first is the day.
        oDemoDate = New Date(CInt(_sDemoMaxDate.Split("/"c)(2)), CInt(_sDemoMaxDate.Split("/"c)(1)), CInt(_sDemoMaxDate.Split("/"c)(0)))


        If theDate > oDemoDate Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Matches DoneValidate's signature so it can be passed to Invoke and run on the UI thread.
    ''' </summary>
    Private Delegate Sub FinishValidate()
    ''' <summary>
    ''' Matches SetProgressText's signature so a label update can be marshalled to the UI thread
    ''' with Invoke.
    ''' </summary>
    Private Delegate Sub UpdateProgress(ByVal intext As String)

End Class
