' Stand-in for the two web services RD Tabs talks to, which cannot be reached from here: the
' update check (the Update part, address in My.Settings.UpdateURL) and the error report receiver
' (the ErrorReporter part, address in the report URL setting). A small HttpListener server on 127.0.0.1.
'
'   LocalWebServer.exe PORT LATEST_VERSION [REPORT_FOLDER]
'
' http://127.0.0.1:PORT/update/?currentversion=M.m.b&silent=true&pf=N
'     answers "NewVersion <url>" when M.m.b is older than LATEST_VERSION, else an empty answer;
'     without silent= it answers an HTML page saying whether an update is available.
' http://127.0.0.1:PORT/report/?a=APP&v=VERSION&e=REPORT
'     writes the report to a new file in REPORT_FOLDER (default: ./reports) and answers
'     "SUCCESS|stored"; without e= it answers "FAILURE|no report".
' Each request is written to standard output. The server runs until it is stopped (Ctrl+C).

Module Program

    Private _latest As Version
    Private _reportFolder As String
    Private _reportCount As Integer = 0

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.WriteLine("Usage: LocalWebServer PORT LATEST_VERSION [REPORT_FOLDER]")
            Return 1
        End If
        Dim port As Integer = Integer.Parse(args(0))
        _latest = New Version(args(1))
        _reportFolder = If(args.Length > 2, args(2), Path.Combine(Environment.CurrentDirectory, "reports"))
        Directory.CreateDirectory(_reportFolder)

        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:" & port & "/ (update/, report/); latest version " & _latest.ToString & "; reports in " & _reportFolder)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
                Try
                    context.Response.StatusCode = 500
                    context.Response.Close()
                Catch
                End Try
            End Try
        Loop
    End Function

    Private Sub Answer(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim query = System.Web.HttpUtility.ParseQueryString(request.Url.Query)
        Dim path As String = request.Url.AbsolutePath.Trim("/"c).ToLowerInvariant()
        Console.WriteLine(request.HttpMethod & " /" & path & " (" & request.Url.Query.Length & " characters of query)")

        Dim body As String
        Dim contentType As String = "text/plain"
        Select Case path
            Case "update"
                Dim asked As Version = Nothing
                Dim isOlder As Boolean = Version.TryParse(query("currentversion"), asked) AndAlso asked < _latest
                Dim pageUrl As String = "http://" & request.Url.Authority & "/update/?currentversion=" & _latest.ToString(3) & "&pf=" & query("pf")
                If query("silent") IsNot Nothing Then
                    body = If(isOlder, "NewVersion " & pageUrl, "")
                Else
                    contentType = "text/html"
                    If isOlder Then
                        body = "<html><body><h2>A new version is available</h2><p>You are running " & WebUtility.HtmlEncode(asked.ToString) &
                               ". Version " & _latest.ToString & " is available: <a href=""" & WebUtility.HtmlEncode(pageUrl) & """>download</a>.</p></body></html>"
                    Else
                        body = "<html><body><h2>You are up to date</h2><p>Version " & WebUtility.HtmlEncode(query("currentversion")) &
                               " is the latest version.</p></body></html>"
                    End If
                End If
            Case "report"
                If String.IsNullOrEmpty(query("e")) Then
                    body = "FAILURE|no report"
                Else
                    _reportCount += 1
                    Dim file As String = IO.Path.Combine(_reportFolder, "report-" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & "-" & _reportCount & ".txt")
                    IO.File.WriteAllText(file, "Application: " & query("a") & vbCrLf & "Version: " & query("v") & vbCrLf & vbCrLf & query("e"))
                    Console.WriteLine("Stored report in " & file)
                    body = "SUCCESS|stored"
                End If
            Case Else
                context.Response.StatusCode = 404
                body = "Not found"
        End Select

        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
        context.Response.ContentType = contentType & "; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Module
