' Stand-in for the licence web service (bpssupport) that AppSoap's SOAP proxy calls. It answers
' every operation of the proxy on 127.0.0.1 and always refuses: Booleans false, counts 0, strings
' and objects a refusal (never "Timeout"), FillExtra nothing. Usage: LicenceServer.exe [port]
Public Module Program
    Public Const Refusal As String = "Refused: no licence"
    Private ReadOnly Flags As String() = {"ExportStats", "ClientIsTerminal", "CheckConection", "CheckClient", "PBCheckClient", "CheckVersion"}
    Private ReadOnly Counts As String() = {"ClientNumberOfDocTypes", "ClientNumberOfLicence", "CheckSubscription"}
    Private ReadOnly Texts As String() = {"FindExtra", "PubRec", "ValidatePBSLA", "ValidateSLA", "CheckFeature", "SuspendRec"}

    Public Function Start(ByVal port As Integer) As HttpListener
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        listener.BeginGetContext(AddressOf Serve, listener)
        Return listener
    End Function

    Private Sub Serve(ByVal ar As IAsyncResult)
        Dim listener As HttpListener = ar.AsyncState
        Dim ctx As HttpListenerContext
        Try
            ctx = listener.EndGetContext(ar)
            listener.BeginGetContext(AddressOf Serve, listener)
        Catch ex As Exception
            Return ' stopped
        End Try
        Dim status As Integer = 200, answer As String
        Try
            Dim doc As New XmlDocument()
            doc.Load(ctx.Request.InputStream)
            Dim op As XmlElement = doc.DocumentElement.FirstChild.FirstChild ' Envelope/Body/operation
            Dim name As String = op.LocalName, result As String = Nothing
            If Array.IndexOf(Flags, name) >= 0 Then
                result = "false"
            ElseIf Array.IndexOf(Counts, name) >= 0 Then
                result = "0"
            ElseIf Array.IndexOf(Texts, name) >= 0 Then
                result = Security.SecurityElement.Escape(Refusal)
            ElseIf name <> "FillExtra" Then
                Throw New ArgumentException("No operation " & name)
            End If
            answer = "<" & name & "Response xmlns=""" & op.NamespaceURI & """>" &
                If(result Is Nothing, "", "<" & name & "Result" & If(name = "SuspendRec", " xsi:type=""xsd:string""", "") & ">" & result & "</" & name & "Result>") &
                "</" & name & "Response>"
        Catch ex As Exception
            status = 500
            answer = "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>" & Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>"
        End Try
        Dim body As Byte() = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""><soap:Body>" & answer & "</soap:Body></soap:Envelope>")
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = body.Length
        ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.Close()
    End Sub

    Public Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    Public Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), FreePort())
        Start(port)
        Console.WriteLine("http://127.0.0.1:" & port & "/")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
