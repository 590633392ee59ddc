' A stand-in for the search engine that GetGoogle asks, which this machine can't reach.
' It listens on 127.0.0.1 at the port given on its command line and answers from the pages in
' site/ (stubs/site, copied beside it when it is built):
'   GET /search?...&q=KEYWORD  a line for each page whose text holds the keyword, in the markup
'                              that GetGoogle reads, titled by the page's <title>
'   GET /NAME.html             that page
' Anything else is 404.
Public Module SearchServer
    Private ReadOnly SiteFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "site")

    Sub Main(args() As String)
        Start(CInt(args(0)))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts listening, and answers on a background thread until the process ends.
    ''' </summary>
    Public Sub Start(port As Integer)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim worker As New Thread(Sub()
                                     Do
                                         Answer(listener.GetContext())
                                     Loop
                                 End Sub)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim url As Uri = context.Request.Url
        Dim name As String = url.AbsolutePath.TrimStart("/"c)
        Dim body As Byte() = Nothing
        If name = "search" Then
            Dim keyword As String = HttpUtility.ParseQueryString(url.Query, Encoding.UTF8)("q") & ""
            body = Encoding.UTF8.GetBytes(Hits(keyword, url.Authority))
        ElseIf name.EndsWith(".html") AndAlso File.Exists(Path.Combine(SiteFolder, name)) Then
            body = File.ReadAllBytes(Path.Combine(SiteFolder, name))
        End If

        If body Is Nothing Then
            context.Response.StatusCode = 404
        Else
            context.Response.ContentType = "text/html; charset=utf-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
        End If
        context.Response.Close()
    End Sub

    Private Function Hits(keyword As String, host As String) As String
        Dim result As New StringBuilder()
        Dim pages As String() = Directory.GetFiles(SiteFolder, "*.html")
        Array.Sort(pages)
        For Each page As String In pages
            Dim html As String = File.ReadAllText(page, Encoding.UTF8)
            If Regex.Replace(html, "<[^>]*>", "").IndexOf(keyword, StringComparison.OrdinalIgnoreCase) >= 0 Then
                Dim title As String = Regex.Match(html, "<title>(.*?)</title>", RegexOptions.IgnoreCase).Groups(1).Value
                result.AppendFormat("<div class=""TbwUpd NJjxre""><a href=""http://{0}/{1}""><h3 class=""LC20lb DKV0Md"">{2}</h3></a></div>",
                                    host, Path.GetFileName(page), title).AppendLine()
            End If
        Next
        Return result.ToString()
    End Function
End Module
