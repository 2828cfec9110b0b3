Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace CloudFilerApp
    Public Class StartTests
        ''' <summary>
        ''' The start as the program runs it: My.MyApplication shows the splash, whose licence check
        ''' (AppSoap, pointed by the program's configuration at the licence server stand-in, which refuses)
        ''' opens the licence dialog; Cancel there ends the program without showing the main window.
        ''' It runs in a domain of its own so that the program's configuration file is the one read.
        ''' </summary>
        <Fact>
        Public Sub RefusedLicenceShowsTheDialogAndCancelEndsWithoutTheMainWindow()
            Dim sBase As String = AppDomain.CurrentDomain.BaseDirectory
            ' The program's configuration, with AppSoap pointed at the stand-in on a free port.
            Dim iPort As Integer = LicenceServer.Program.FreePort()
            Dim sConfig As String = Path.Combine(Path.GetTempPath(), "CloudFiler.exe.config")
            File.WriteAllText(sConfig, Text.RegularExpressions.Regex.Replace(File.ReadAllText(Path.Combine(sBase, "CloudFiler.exe.config")), "127\.0\.0\.1:\d+", "127.0.0.1:" & iPort))
            Dim oServer As Net.HttpListener = LicenceServer.Program.Start(iPort)
            Dim oDomain As AppDomain = AppDomain.CreateDomain("CloudFiler", Nothing, New AppDomainSetup With {.ApplicationBase = sBase, .ConfigurationFile = sConfig})
            Try
                Dim oRun As StartRun = CType(oDomain.CreateInstanceAndUnwrap(GetType(StartRun).Assembly.FullName, GetType(StartRun).FullName), StartRun)
                Assert.Equal("licence dialog, cancelled, ended, registration cancelled, main window never shown", oRun.Run())
            Finally
                AppDomain.Unload(oDomain)
                oServer.Stop()
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Runs CloudFiler's entry point in the program's domain and, from another thread, answers the
    ''' licence dialog with Cancel and watches whether the main window ever shows.
    ''' </summary>
    Public Class StartRun
        Inherits MarshalByRefObject

        Public Function Run() As String
            Dim sSeen As New List(Of String), bMainShown As Boolean, bDone As Boolean, oWatched As Form = Nothing
            Dim oProgram As Assembly = GetType(Global.CloudFiler.MainForm).Assembly
            Dim oMain As New Threading.Thread(Sub()
                                                  AppDomain.CurrentDomain.ExecuteAssembly(oProgram.Location)
                                                  bDone = True
                                              End Sub)
            oMain.SetApartmentState(Threading.ApartmentState.STA)
            oMain.Start()
            Dim dEnd As Date = Now.AddMinutes(2)
            Do Until bDone OrElse Now > dEnd
                Threading.Thread.Sleep(100)
                Try
                    For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If TypeOf oForm Is Global.CloudFiler.MainForm AndAlso oWatched Is Nothing Then
                            oWatched = oForm
                            AddHandler oForm.Shown, Sub() bMainShown = oForm.Visible AndAlso Not oForm.IsDisposed
                        End If
                        If TypeOf oForm Is AppSoap.LicenceDialog AndAlso oForm.Visible AndAlso Not sSeen.Contains("licence dialog") Then
                            sSeen.Add("licence dialog")
                            oForm.Invoke(Sub() CType(oForm.Controls.Find("Cancel_Button", True)(0), Button).PerformClick())
                            sSeen.Add("cancelled")
                        ElseIf oForm.Modal AndAlso Not TypeOf oForm Is AppSoap.LicenceDialog Then
                            sSeen.Add("message: " & String.Join(" ", oForm.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                            oForm.Invoke(Sub() oForm.Close())
                        End If
                    Next
                Catch ex As InvalidOperationException
                End Try
            Loop
            If oMain.Join(TimeSpan.FromSeconds(10)) Then sSeen.Add("ended")
            If CBool(oProgram.GetType("CloudFiler.FriendModule").GetField("bRegistrationCancel", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)) Then sSeen.Add("registration cancelled")
            sSeen.Add(If(bMainShown, "main window shown", "main window never shown"))
            Return String.Join(", ", sSeen)
        End Function
    End Class
End Namespace
