Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace CloudFilerApp
    Public Class StartTests
        ''' <summary>
        ''' The start as the program runs it: My.MyApplication shows the splash, whose licence check
        ''' (AppSoap, pointed by CloudFiler.exe.config at the licence server stand-in, which refuses)
        ''' opens the licence dialog; Cancel there ends the program without showing the main window.
        ''' It runs in a domain of its own so that the program's configuration file is the one read.
        ''' </summary>
        <Fact>
        Public Sub RefusedLicenceShowsTheDialogAndCancelEndsWithoutTheMainWindow()
            Dim oServer As Net.HttpListener = LicenceServer.Program.Start(18731)
            Dim sBase As String = AppDomain.CurrentDomain.BaseDirectory
            Dim oDomain As AppDomain = AppDomain.CreateDomain("CloudFiler", Nothing, New AppDomainSetup With {.ApplicationBase = sBase, .ConfigurationFile = Path.Combine(sBase, "CloudFiler.exe.config")})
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
            Dim sSeen As New List(Of String), bMainShown As Boolean, bDone As Boolean
            Dim oProgram As Assembly = GetType(Global.CloudFiler.MainForm).Assembly
            Dim oMain As New Threading.Thread(Sub()
                                                  oProgram.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
                                                  bDone = True
                                              End Sub)
            oMain.SetApartmentState(Threading.ApartmentState.STA)
            oMain.Start()
            Dim dEnd As Date = Now.AddMinutes(2)
            Do Until bDone OrElse Now > dEnd
                Threading.Thread.Sleep(100)
                Try
                    For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If TypeOf oForm Is Global.CloudFiler.MainForm AndAlso oForm.Visible Then bMainShown = True
                        If TypeOf oForm Is AppSoap.LicenceDialog AndAlso oForm.Visible AndAlso Not sSeen.Contains("licence dialog") Then
                            sSeen.Add("licence dialog")
                            oForm.Invoke(Sub() CType(oForm.Controls.Find("Cancel_Button", True)(0), Button).PerformClick())
                            sSeen.Add("cancelled")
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
