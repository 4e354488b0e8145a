' Stand-in for the vendor's web servers (timing.example, log.vendor.example, licence.vendor.example,
' live.results.example) that Race talks to; Race reaches it through http_proxy=http://127.0.0.1:PORT.
' Usage: WebStandIn.exe [PORT (default 8642)] [DATA FOLDER (default current folder)]
Module WebStandIn

    Private dataDir As String
    Private ReadOnly utf8 As New UTF8Encoding(False)

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8642)
        dataDir = Path.GetFullPath(If(args.Length > 1, args(1), "."))
        Directory.CreateDirectory(dataDir)

        ' Proxy-style requests carry the vendor host names, which Mono's HttpListener only matches with a
        ' "*" host (it then listens on every address), so callers other than loopback are refused below.
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Console.WriteLine("WebStandIn on 127.0.0.1:" & port & ", data folder " & dataDir)

        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Dim status As Integer = 200
            Dim answer As String = ""
            Try
                If IPAddress.IsLoopback(ctx.Request.RemoteEndPoint.Address) Then
                    status = Serve(ctx.Request, answer)
                Else
                    status = 403
                End If
            Catch ex As Exception
                status = 500
                answer = ""
                Console.WriteLine(ex.ToString())
            End Try
            Console.WriteLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & ctx.Request.HttpMethod & " " & ctx.Request.Url.ToString() & " -> " & status & " " & answer.Replace(vbCr, " ").Replace(vbLf, " "))

            Dim body As Byte() = utf8.GetBytes(answer)
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = "text/plain; charset=utf-8"
            ctx.Response.ContentLength64 = body.Length
            If ctx.Request.HttpMethod <> "HEAD" Then ctx.Response.OutputStream.Write(body, 0, body.Length)
            ctx.Response.Close()
        Loop
    End Sub

    ' Dispatches on host + path of the absolute URL the proxy-style request names; returns the status.
    Private Function Serve(req As HttpListenerRequest, ByRef answer As String) As Integer
        Dim form As NameValueCollection = ReadForm(req)

        Select Case req.Url.Host & req.Url.AbsolutePath
            Case "timing.example/"
                ' CNetwork.IsInternetConnected: any answer to its HEAD request means online.
                Return 200

            Case "timing.example/race/message-startup.php"
                ' CAddMsg.GetStartupMessage shows the body as is in the marquee; a message for the posted
                ' cult_name (message-startup.<cult_name>.txt) wins over message-startup.txt.
                Dim file As String = Path.Combine(dataDir, "message-startup.txt")
                Dim cult As String = form("cult_name")
                If IsName(cult) AndAlso IO.File.Exists(Path.Combine(dataDir, "message-startup." & cult & ".txt")) Then
                    file = Path.Combine(dataDir, "message-startup." & cult & ".txt")
                End If
                If Not IO.File.Exists(file) Then Return 404
                answer = IO.File.ReadAllText(file, utf8).TrimEnd(ChrW(13), ChrW(10))
                Return 200

            Case "log.vendor.example/race/pg_status.php", "timing.example/practice/lap_mail.php"
                ' CLogger.PostPGStatus (fire and forget) and CMailSender.SendMail: one line per post in
                ' pg_status.log or lap_mail.log, every field as name=value.
                Dim line As New StringBuilder(Now.ToString("yyyy-MM-dd HH:mm:ss"))
                For Each name As String In form.AllKeys
                    line.Append(vbTab & name & "=" & form(name).Replace(vbCr, " ").Replace(vbLf, " "))
                Next
                IO.File.AppendAllText(Path.Combine(dataDir, Path.GetFileNameWithoutExtension(req.Url.AbsolutePath) & ".log"), line.ToString() & vbLf, utf8)
                answer = "OK"
                Return 200

            Case "licence.vendor.example/service/race2.php"
                ' CLicense.LicecseRegistPost reads the first character: 1 means the pass code is wrong.
                ' This stand-in has no licences, so every pass code is refused.
                answer = "1"
                Return 200

            Case "live.results.example/live/reciveResult.php"
                ' CLiveRace.SendResult: keeps resultBody as live/<eventCD>/<classCD>/<heatName>.
                Dim eventCD As String = form("eventCD"), classCD As String = form("classCD"), heatName As String = form("heatName")
                If Not (IsName(eventCD) AndAlso IsName(classCD) AndAlso IsName(heatName)) OrElse form("resultBody") Is Nothing Then
                    answer = "NG"
                    Return 200
                End If
                Dim dir As String = Path.Combine(dataDir, "live", eventCD, classCD)
                Directory.CreateDirectory(dir)
                IO.File.WriteAllText(Path.Combine(dir, heatName), form("resultBody"), utf8)
                answer = "OK"
                Return 200

            Case "live.results.example/live/clearResult.php", "live.results.example/live/deleteResult.php"
                ' CLiveRace.ClearResult empties the event's results before an upload (the event stays);
                ' CLiveRace.DeleteResult removes the event altogether.
                Dim eventCD As String = form("eventCD")
                If Not IsName(eventCD) Then
                    answer = "NG"
                    Return 200
                End If
                Dim dir As String = Path.Combine(dataDir, "live", eventCD)
                If Directory.Exists(dir) Then Directory.Delete(dir, True)
                If req.Url.AbsolutePath.EndsWith("clearResult.php") Then Directory.CreateDirectory(dir)
                answer = "OK"
                Return 200
        End Select

        Return 404
    End Function

    ' The body as application/x-www-form-urlencoded UTF-8, decoded the way a PHP server fills $_POST.
    Private Function ReadForm(req As HttpListenerRequest) As NameValueCollection
        Dim form As New NameValueCollection()
        If Not req.HasEntityBody Then Return form
        Dim text As String
        Using reader As New StreamReader(req.InputStream, utf8)
            text = reader.ReadToEnd()
        End Using
        For Each pair As String In text.Split("&"c)
            If pair = "" Then Continue For
            Dim eq As Integer = pair.IndexOf("="c)
            If eq < 0 Then
                form(WebUtility.UrlDecode(pair)) = ""
            Else
                form(WebUtility.UrlDecode(pair.Substring(0, eq))) = WebUtility.UrlDecode(pair.Substring(eq + 1))
            End If
        Next
        Return form
    End Function

    ' A posted name used as one file or folder name: not empty, no path separators, not . or ..
    Private Function IsName(s As String) As Boolean
        Return Not String.IsNullOrEmpty(s) AndAlso s <> "." AndAlso s <> ".." AndAlso
               s.IndexOfAny(New Char() {"/"c, "\"c, ChrW(0)}) < 0
    End Function

End Module
