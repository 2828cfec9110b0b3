Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports AppSoap
Imports AppSoap.BPSAUTH

' AppSoap's licence check against the licence server stand-in, which always refuses.
Public Class LicenceTests
    Implements IDisposable

    ''' <summary>
    ''' The key is three dash-separated groups; the tests type each group into its own box.
    ''' </summary>
    Const P As String = "CloudFiler", N As String = "Jane Citizen", E As String = "jane@example.com", L As String = "1234-5678-9012"
    Private ReadOnly server As Net.HttpListener
    Private ReadOnly auth As AuthComClass
    Private ReadOnly messages As New List(Of String)
    Private onDialog As Action(Of Form)

    ''' <summary>
    ''' Each test gets its own server on a free port, and Dispose closes it.
    ''' </summary>
    Public Sub New()
        Dim port As Integer = LicenceServer.Program.FreePort()
        server = LicenceServer.Program.Start(port)
        ' Points the proxy's setting at the stand-in, as the program's config file does (Mono reads
        ' settings from the entry program's config, which under the test host is not this one).
        Dim settings As Configuration.ApplicationSettingsBase = Type.GetType("My.MySettings, AppSoap").GetProperty("Default").GetValue(Nothing)
        ' Sets the web service address to the local server on the chosen port.
        settings("AppSoap_ELLERAService_bpssupport") = "http://127.0.0.1:" & port & "/bpssupport.asmx"
        auth = New AuthComClass(P)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Close()
    End Sub

    ' Runs the action with a timer that answers message boxes (noting their text) and drives the dialog.
    Private Sub Ui(ByVal action As Action)
        ' The timer ticks only while something pumps messages, such as the modal loop the action
        ' opens, so it can close boxes that would otherwise block the action.
        Using closer As New Timer With {.Interval = 50}
            AddHandler closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            ' Message boxes are recognised by type name; their
                                            ' text is kept before they close.
                                            If f.GetType().Name = "MessageBoxForm" Then
                                                messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                                f.Close()
                                            ElseIf TypeOf f Is LicenceDialog AndAlso onDialog IsNot Nothing Then
                                                ' BeginInvoke runs the steps after this tick.
                                                ' Clearing onDialog stops later ticks from running
                                                ' them again on the same dialog.
                                                f.BeginInvoke(onDialog, f)
                                                onDialog = Nothing
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
    End Sub

    Private Shared Function Box(ByVal d As Form, ByVal name As String) As Control
        ' Searches child controls at every depth and takes the first match; a missing name throws.
        Return d.Controls.Find(name, True)(0)
    End Function

    ''' <summary>
    ''' values must hold at least five entries, used in this order: name, e-mail, then the three key
    ''' parts.
    ''' </summary>
    Private Shared Sub Fill(ByVal d As Form, ByVal ParamArray values() As String)
        Dim names() As String = {"txtRegistrantName", "txtRegistrantEmail", "txtKey1", "txtKey2", "txtKey3"}
        For i As Integer = 0 To names.Length - 1
            Box(d, names(i)).Text = values(i)
        Next
    End Sub

    Private Shared Sub Click(ByVal d As Form, ByVal name As String)
        CType(Box(d, name), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub LicenceDialogEndsUnactivatedWhenTheServerRefuses()
        Dim pc As New PrivateClass
        ' The dialog's result is read back from this object once InitiateStub returns.
        auth.SETPRIVATECLASS = pc
        onDialog = Sub(d)
                       Fill(d, N, E, "1234", "5678", "9012")
                       Click(d, "btnGoValidate")
                       Click(d, "Cancel_Button")
                   End Sub
        ' The dialog is filled in, validated against the server and then cancelled, all by
        ' onDialog.
        Ui(Sub() pc.InitiateStub())
        Assert.Equal(DialogResult.Cancel, pc.DIALOGRESULTS)
        Assert.False(auth.PRODUCTVALIDATED)
        Assert.Contains(messages, Function(m) m.StartsWith("This application is awaiting activation."))
    End Sub

    <Fact>
    Public Sub EveryOperationGivesTheRefusal()
        Dim i As AuthInterface = auth
        Assert.Equal(P, auth.GETLICCENCEOBJECT.PRODUCTNAME)
        ' Every operation that returns a Boolean gives False when refused.
        Assert.All(New Object() {i.CheckClient(P, N, E), i.CheckConnection("JALVONIX"), i.CheckVersion(P), i.PBCheckClient(P, N, E, L),
                   i.ClientIsTerminal(P, N, E, L, ""), i.ExportStats("m", "u", "d", 1, 0, 1, "", 1, 1, 0, "c", P, "1", "", "1"),
                   i.CheckHostConnection(), i.CheckBackupHostConnection()}, Sub(x) Assert.False(CBool(x)))
        Assert.All(New Object() {i.CheckSubscription(P, N, E), i.ClientNumberOfLicence(P, N, E, L, ""), i.ClientNumberOfDocTypes(P, N, E, L, "")},
                   Sub(x) Assert.Equal(0, CInt(x)))
        ' The string operations return the server's refusal text unchanged.
        Assert.All(New Object() {i.CheckFeature(P, N, E, L), i.PubRec("u", "p", P, N, E, L, "1", "1", "False", "full", "1"),
                   i.ValidatePBSLA(P, N, E, L, "", "id"), i.ValidateSLA(P, N, E, L, ""), i.SuspendRec("u", "p", "id")},
                   Sub(x) Assert.Equal(LicenceServer.Program.Refusal, x))
        Assert.ThrowsAny(Of Exception)(Function() i.SaveRegistration())
        auth.USEPROXYSERVER = True
        ' The proxy is set to the licence host's own address.
        auth.PROXYSERVER = auth.GETHOSTURL
        ' Starts as True, so the False checked below can only come from ConnectByProxy.
        Dim viaProxy As Boolean = True
        ' Runs inside Ui so any message box the call shows gets closed.
        Ui(Sub() viaProxy = i.ConnectByProxy())
        Assert.False(viaProxy)
        Assert.False(auth.PRODUCTVALIDATED)
    End Sub

    <Fact>
    Public Sub NoTrialCodeActivates()
        Dim d As New LicenceDialog
        Ui(Sub()
               d.Show()
               Fill(d, N, E, "1234", "5678", "9012")
               Click(d, "btnGoValidate")
               ' No code in this list may validate the product or show OK.
               For Each code As String In {"x", "", L, LicenceServer.Program.Refusal, New String("0"c, 32)}
                   Box(d, "TextBox1").Text = code
                   Assert.False(auth.PRODUCTVALIDATED)
                   Assert.False(Box(d, "OK_Button").Visible)
               Next
               d.Close()
           End Sub)
    End Sub

    <Theory>
    <InlineData("", E, "1", "2", "3", "No licence holder's name specified")>
    <InlineData("Jan", E, "1", "2", "3", "Licence holder's name must be at least 4 characters long")>
    <InlineData(N, "", "1", "2", "3", "No licence holder's e-mail specified")>
    <InlineData(N, "j@e.au", "1", "2", "3", "Invalid licence holder's e-mail specified")>
    <InlineData(N, E, "", "2", "3", "Enter a least the first part of the licence key")>
    <InlineData(N, E, "1", "", "3", "Enter a least the first 2 parts of the licence key")>
    <InlineData(N, E, "1", "2", "", "Enter the full licence key")>
    <InlineData(N, "jane.example.com", "1", "2", "3", Nothing)>
    Public Sub EntryChecksStopBeforeTheServer(ByVal name As String, ByVal email As String, ByVal k1 As String, ByVal k2 As String, ByVal k3 As String, ByVal expected As String)
        Dim d As New LicenceDialog
        Ui(Sub()
               d.Show()
               Fill(d, name, email, k1, k2, k3)
               Click(d, "btnGoValidate")
           End Sub)
        ' The last row gives an e-mail with no "@": no message box appears, and the e-mail box
        ' turns red instead.
        If expected Is Nothing Then
            Assert.Empty(messages)
            Assert.Equal(Drawing.Color.Red, Box(d, "txtRegistrantEmail").BackColor)
        Else
            ' Exactly one message is expected, and it must be the row's text.
            Assert.Equal({expected}, messages)
        End If
        d.Close()
        Assert.False(auth.PRODUCTVALIDATED)
    End Sub
End Class
