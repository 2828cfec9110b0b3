' Drives SCMLib's COMClass, as a COM caller would, against the SCM service stand-in, which it
' starts on 127.0.0.1 (certificate made by stubs/SCMService/make-cert.sh into Mono's
' LocalMachine TrustedPeople store). Usage: mono ScmCom.exe [file to upload]
Imports System.IO
Imports SCMServiceStandIn

Module Program
    Sub Main(args As String())
        Dim oService As New ScmService("admin", "secret")
        Dim iArea As Integer = oService.CreateSampleArea("Sample Client", "Documents")
        Using oServer As New ScmServer(oService)
            oServer.Start(ScmServer.EnsureCertificate(Path.Combine(Path.GetTempPath(), "scm-cert")), ScmServer.FreePort(), ScmServer.FreePort())
            Dim oCom As New SCMLib.COMClass()
            Console.WriteLine("Initialised: ""{0}""", oCom.Initialised(oServer.SiteUrl, "admin", "secret"))
            Dim sDir As String = Path.Combine(Path.GetTempPath(), "scmcom")
            Directory.CreateDirectory(sDir)
            Console.WriteLine("GetWebspacesList: {0}", oCom.GetWebspacesList(sDir))
            Console.WriteLine(File.ReadAllText(Path.Combine(sDir, "folderInfo.xml")))
            Dim sFile As String = If(args.Length > 0, args(0), Path.Combine(sDir, "hello.txt"))
            If args.Length = 0 Then File.WriteAllText(sFile, "Hello from COMClass")
            Console.WriteLine("UploadFile: {0}", oCom.UploadFile(sFile, iArea + 1, iArea, Path.GetFileNameWithoutExtension(sFile)))
            Console.WriteLine("CreateNewFolder: {0}", oCom.CreateNewFolder(iArea, "Letters", "", 0))
            oCom.GetWebspacesList(sDir)
            Console.WriteLine(File.ReadAllText(Path.Combine(sDir, "folderInfo.xml")))
            oCom.Dispose()
        End Using
    End Sub
End Module
