' Stand-in for the TopDocs document portal (appwebsite) that CloudFiler's TopDocs button reaches:
' API/OrderDocument.ashx takes a job file (the Answers XML posted as the body) and TPPLoginExt.aspx
' is the login page the browser opens. Both decrypt the x (client) and z (password) parameters,
' Blowfish CBC hex with the key and IV shared with CloudFiler, and check them against the portal's
' clients (clients.txt in its folder: "client password" a line). Orders are kept as <JobId>.xml in
' the folder; the answer is <Topdocs><response>Status, ...</response></Topdocs>, Status Error on a
' refusal. Usage: TopDocsPortal.exe folder [port]; it serves http://127.0.0.1:port/appwebsite/
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Modes
Imports Org.BouncyCastle.Crypto.Parameters

Public Module Program
    Private ReadOnly Key As Byte() = Text.Encoding.ASCII.GetBytes("BLOWFISH_KEY_PLACEHOLDER")
    Private ReadOnly IV As Byte() = Text.Encoding.ASCII.GetBytes("IV_PLCHD")
    Private Folder As String

    Public Function Start(ByVal dataFolder As String, ByVal port As Integer) As HttpListener
        Folder = dataFolder
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/appwebsite/")
        listener.Start()
        listener.BeginGetContext(AddressOf Serve, listener)
        Return listener
    End Function

    ' Hex to text: Blowfish CBC, then the pad taken off (scheme 3: zeros ended by a count byte).
    Private Function Decrypt(ByVal hex As String) As String
        Dim data As Byte() = Org.BouncyCastle.Utilities.Encoders.Hex.Decode(hex)
        Dim cbc As New CbcBlockCipher(New BlowfishEngine())
        cbc.Init(False, New ParametersWithIV(New KeyParameter(Key), IV))
        For i As Integer = 0 To data.Length - 1 Step 8
            cbc.ProcessBlock(data, i, data, i)
        Next
        Return Text.Encoding.ASCII.GetString(data, 0, data.Length - 1).TrimEnd(ChrW(0))
    End Function

    Private Function Known(ByVal client As String, ByVal password As String) As Boolean
        Dim file As String = Path.Combine(Folder, "clients.txt")
        Return IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Contains(client & " " & password)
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
        Dim q = ctx.Request.QueryString, page As String = ctx.Request.Url.AbsolutePath.ToLowerInvariant()
        Dim answer As String, client As String = Nothing, ok As Boolean
        Try
            client = Decrypt(q("x"))
            ok = Known(client, Decrypt(q("z")))
        Catch ex As Exception
        End Try
        Dim items As New List(Of String)
        If page.EndsWith("/api/orderdocument.ashx") Then
            If ok Then
                Dim job As New XmlDocument()
                Try
                    job.Load(ctx.Request.InputStream)
                Catch ex As XmlException
                End Try
                If job.DocumentElement IsNot Nothing AndAlso job.DocumentElement.Name = "Answers" AndAlso job.DocumentElement.GetAttribute("TplId") = q("TplID") Then
                    SyncLock Key
                        Dim id As Integer = Directory.GetFiles(Folder, "*.xml").Length + 1
                        job.Save(Path.Combine(Folder, id & ".xml"))
                        items.AddRange({"Status", "OK", "JobId", id, "JobClientRef", q("JobClientRef"), "Message", "Order received for " & client})
                    End SyncLock
                Else
                    items.AddRange({"Status", "Error", "Message", "The job file is no Answers document for template " & q("TplID")})
                End If
            Else
                items.AddRange({"Status", "Error", "Message", "Invalid client or password"})
            End If
            answer = "<?xml version=""1.0"" encoding=""utf-8""?><Topdocs><response>"
            For i As Integer = 0 To items.Count - 1 Step 2
                answer &= "<" & items(i) & ">" & Security.SecurityElement.Escape(items(i + 1)) & "</" & items(i) & ">"
            Next
            answer &= "</response></Topdocs>"
            ctx.Response.ContentType = "text/xml; charset=utf-8"
        ElseIf page.EndsWith("/tpploginext.aspx") Then
            answer = "<html><body>" & If(ok, "TopDocs portal: logged in as " & Web.HttpUtility.HtmlEncode(client), "TopDocs portal: invalid client or password") & "</body></html>"
            ctx.Response.ContentType = "text/html; charset=utf-8"
        Else
            ctx.Response.StatusCode = 404
            answer = "Not found"
        End If
        Dim body As Byte() = Text.Encoding.UTF8.GetBytes(answer)
        ctx.Response.ContentLength64 = body.Length
        ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.Close()
    End Sub

    Public Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 18732)
        Directory.CreateDirectory(args(0))
        Start(args(0), port)
        Console.WriteLine("http://127.0.0.1:" & port & "/appwebsite")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
