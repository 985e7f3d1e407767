' Stand-in for the web servers that the program and its installer call and that can't be had here:
' www.primaryhost.example and www.alternatehost.example (datasets, SEC filings, spreadsheets, the
' textbook page, also on www.coursehost.example),
' www.seriesarchive.example (interest-rate series), www.primary-server.example and
' www.mirror-server.example (the installer's files), and the renmeVex sign-in service on
' www.licensing-portal.example. Programs reach it through http_proxy=http://127.0.0.1:18080, so the
' addresses in their code stay as written. Files come from stubs/www by path; under the installer's
' exe/ folder, also from the built main program. The sign-in stand-in holds no accounts: it refuses
' every sign-in and password change, and knows no address.
' Usage: mono stubServer.exe [wwwFolder [mainProgramBuildFolder]]
Module Server
    Const port As Integer = 18080
    Const signInPath As String = "/renmeVex/renmeVexService.asmx"
    Const exeFolder As String = "public/modules/valuationTutor/exe/"
    Const soapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Const tempuri As String = "http://tempuri.org/"
    Dim wwwDir, exeDir As String

    Sub Main(ByVal args() As String)
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        wwwDir = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(here, "../../../../www")))
        exeDir = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(here, "../../../../../002_solbeRio/src/bin/Debug/net48")))
        Dim listener As New HttpListener
        ' The host "*" lets in requests for every stood-in host; answer() serves this machine only.
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Console.WriteLine("Stand-in server on 127.0.0.1:" & port & ", files from " & wwwDir & " and " & exeDir)
        Do
            Threading.ThreadPool.QueueUserWorkItem(AddressOf answer, listener.GetContext())
        Loop
    End Sub

    Private Sub answer(ByVal state As Object)
        Dim ctx As HttpListenerContext = state
        Dim req As HttpListenerRequest = ctx.Request
        Dim status As Integer = 200, type As String = "application/octet-stream"
        Dim body() As Byte = Nothing
        Dim urlPath As String = Uri.UnescapeDataString(req.Url.AbsolutePath)
        Try
            If Not IPAddress.IsLoopback(req.RemoteEndPoint.Address) Then
                status = 403
            ElseIf req.HttpMethod = "POST" AndAlso urlPath = signInPath Then
                body = signIn(req, type)
            ElseIf urlPath = "/" Then
                type = "text/html"
                body = Text.Encoding.UTF8.GetBytes("<html><body>Stand-in server for " & req.Url.Host & "</body></html>")
            Else
                Dim fileName As String = findFile(req.Url.Host, urlPath.TrimStart("/"c))
                If fileName IsNot Nothing Then body = File.ReadAllBytes(fileName)
            End If
            If body Is Nothing Then
                If status = 200 Then status = 404
                type = "text/plain"
                body = Text.Encoding.UTF8.GetBytes(status & " " & urlPath)
            End If
            Console.WriteLine(req.HttpMethod & " " & req.Url.ToString & " " & status)
            ' Each answer closes its connection: Mono's WCF client now and then missed an answer sent on a
            ' connection that it kept open from an earlier call, and timed out.
            ctx.Response.KeepAlive = False
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = type
            ctx.Response.ContentLength64 = body.Length
            ctx.Response.OutputStream.Write(body, 0, body.Length)
            ctx.Response.Close()
        Catch ex As Exception
            Console.WriteLine(req.HttpMethod & " " & req.Url.ToString & " failed: " & ex.Message)
            ctx.Response.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' The file for a path, or Nothing. The alternate host holds the primary's modules folder at
    ''' its root. The installer's exe/ folder also holds the built main program, and
    ''' exe/&lt;program&gt;.txt is that program's config.
    ''' </summary>
    Private Function findFile(ByVal host As String, ByVal rel As String) As String
        If host = "www.alternatehost.example" Then rel = "public/modules/" & rel
        Dim candidates As New List(Of String) From {Path.Combine(wwwDir, rel)}
        If rel.StartsWith(exeFolder) Then
            Dim name As String = rel.Substring(exeFolder.Length)
            candidates.Add(Path.Combine(exeDir, name))
            If name.EndsWith(".txt") Then candidates.Add(Path.Combine(exeDir, Path.ChangeExtension(name, ".config")))
        End If
        Return candidates.FirstOrDefault(Function(f) File.Exists(f))
    End Function

    ''' <summary>
    ''' The renmeVex operations that the program calls (SOAP 1.1, namespace http://tempuri.org/).
    ''' There are no accounts, so each answer names the address given and grants nothing.
    ''' </summary>
    Private Function signIn(ByVal req As HttpListenerRequest, ByRef type As String) As Byte()
        Dim envelope As XDocument
        Using reader As New StreamReader(req.InputStream)
            envelope = XDocument.Parse(reader.ReadToEnd)
        End Using
        Dim op As XElement = envelope.Root.Element(XName.Get("Body", soapNs)).Elements.First
        Dim email As String = CStr(op.Element(XName.Get("emailAdd", tempuri)))
        Dim result As String
        Select Case op.Name.LocalName
            Case "login"
                result = "Sign-in refused: no account is registered for " & email
            Case "newPwd"
                result = "Password not changed: no account is registered for " & email
            Case "forgotPassword"
                result = "No account is registered for " & email
            Case "loginStatus"
                result = "false"
            Case Else
                Return Nothing
        End Select
        type = "text/xml; charset=utf-8"
        Dim reply As New XElement(XName.Get(op.Name.LocalName & "Response", tempuri),
                                  New XElement(XName.Get(op.Name.LocalName & "Result", tempuri), result))
        Dim answer As New XElement(XName.Get("Envelope", soapNs), New XElement(XName.Get("Body", soapNs), reply))
        Return Text.Encoding.UTF8.GetBytes(answer.ToString(SaveOptions.DisableFormatting))
    End Function
End Module
