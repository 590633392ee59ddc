''' <summary>
''' Drives Form1 and opdisp as shown windows, so it needs a display (xvfb-run).
''' All tests stay in this one class, so they run one after another.
''' </summary>
Public Class FormTests

    ''' <summary>
    ''' Show followed by DoEvents lets the form's load and first paint finish before a test sets
    ''' controls or clicks buttons.
    ''' </summary>
    Private Function ShownForm1() As Form1
        Dim f As New Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Starts a SearchServer over stubs/site on a free local port, and gives its address.
    ''' </summary>
    Private Function StartSearchServer() As String
        ' Port 0 makes the system pick a free port. The probe is stopped so that SearchServer can
        ' bind to the same port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        SearchServer.Start(port)
        Return "http://127.0.0.1:" & port & "/"
    End Function

    ''' <summary>
    ''' Turns each row into "tag,heading" and joins the rows with " / ", so one Assert.Equal checks
    ''' the whole table in order.
    ''' </summary>
    Private Function Headings(f As Form1) As String
        Return String.Join(" / ", f.tblHTag.Rows.Cast(Of DataRow).Select(Function(r) r("タグ") & "," & r("見出し")))
    End Function

    <Fact>
    Public Sub TimeoutOptionSavesOnSetAndKeepsOnCancel()
        ' Saving a known 10 first lets the test check that the dialog shows it. After each dialog,
        ' Reload reads back only what was saved.
        My.Settings.Timeout = 10
        My.Settings.Save()
        Using dlg As New opdisp
            dlg.Show()
            Assert.Equal("10", dlg.txtTimout.Text)
            dlg.txtTimout.Text = "3"
            dlg.cmdSet.PerformClick()
        End Using
        My.Settings.Reload()
        Assert.Equal(3, My.Settings.Timeout)

        Using dlg As New opdisp
            dlg.Show()
            dlg.txtTimout.Text = "7"
            dlg.cmdCancel.PerformClick()
        End Using
        My.Settings.Reload()
        Assert.Equal(3, My.Settings.Timeout)

        ' Puts back the 10 that the other tests expect.
        My.Settings.Timeout = 10
        My.Settings.Save()
    End Sub

    <Fact>
    Public Sub HeadingRulesListLevelsStripTagsAndSkipUnclosed()
        Using f = ShownForm1()
            ' The h4 never closes and must not be listed. The h2's inner tags are removed, an h3
            ' holding only an image becomes 【画像】, and the title is not a heading.
            f.GetHTag("<title>t</title><h1>大見出し</h1>" & vbCrLf & "<h4>閉じない<h2 class=""x"">中<b>見</b>出し</h2><h3><img src=""a.png""></h3>")
            Assert.Equal("H1,大見出し / H2,中見出し / H3,【画像】", Headings(f))
        End Using
    End Sub

    <Fact>
    Public Sub SaveDataIsOneLinePerHeadingRow()
        Using f = ShownForm1()
            ' An empty table gives "". Each row then adds "tag,heading" plus CRLF, with a CRLF
            ' after the last row too.
            Assert.Equal("", f.SetSaveDat())
            f.tblHTag.Rows.Add("H2", "見出し")
            f.tblHTag.Rows.Add("H3", "小")
            Assert.Equal("H2,見出し" & vbCrLf & "H3,小" & vbCrLf, f.SetSaveDat())
        End Using
    End Sub

    <Fact>
    Public Sub SearchListsTheHitsAndABlankKeywordClearsThem()
        Dim server As String = StartSearchServer()
        Using f = ShownForm1()
            ' The keyword is appended after q=. The hits come in file-name order (kakikata.html
            ' before seo.html) because SearchServer sorts the pages.
            My.Settings("SearchURL") = server & "search?hl=ja&q="
            f.txtKeyword.Text = "見出し"
            f.cmdKensaku.PerformClick()
            Assert.Equal("見出しの書き方 " & server & "kakikata.html / SEOと見出しタグ " & server & "seo.html",
                         String.Join(" / ", f.tblResult.Rows.Cast(Of DataRow).Select(Function(r) r("タイトル") & " " & r("URL"))))

            ' A keyword of only a space must empty the result table rather than search.
            f.txtKeyword.Text = " "
            f.cmdKensaku.PerformClick()
            Assert.Equal(0, f.tblResult.Rows.Count)
        End Using
        ' Reload drops the unsaved SearchURL change.
        My.Settings.Reload()
    End Sub

    <Fact>
    Public Sub HeadingCheckListsTheTypedPagesHeadings()
        Dim server As String = StartSearchServer()
        Using f = ShownForm1()
            ' The same stub server also serves the page itself.
            f.txtURL.Text = server & "kakikata.html"
            f.cmdCheck.PerformClick()
            Assert.Equal("H1,見出しの書き方 / H2,はじめに / H2,見出しの構造 / H3,【画像】 / H4,まとめ", Headings(f))
        End Using
    End Sub

    <Fact>
    Public Sub HeadingCheckPastTheTimeoutShowsTheMessageAndNoRows()
        ' This listener takes connections but never answers, so the check runs until Form1's
        ' timeout, set to 1 below.
        Dim silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        silent.Start()
        My.Settings.Timeout = 1
        My.Settings.Save()
        Dim message As Form = Nothing
        ' Every 200 ms the timer closes any open form other than f, so the timeout message cannot
        ' block PerformClick. It also records that such a window appeared.
        Using f = ShownForm1(), closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        message = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o IsNot f)
                                        If message IsNot Nothing Then message.Close()
                                    End Sub
            ' A leftover row proves that the failed check clears the table.
            f.tblHTag.Rows.Add("H1", "前の結果")
            f.txtURL.Text = "http://127.0.0.1:" & CType(silent.LocalEndpoint, Net.IPEndPoint).Port & "/"
            closer.Start()
            f.cmdCheck.PerformClick()
            Assert.NotNull(message)
            Assert.Equal(0, f.tblHTag.Rows.Count)
        End Using
        silent.Stop()
        My.Settings.Timeout = 10
        My.Settings.Save()
    End Sub

    <Fact>
    Public Sub SiteDisplayHandsTheTypedURLToXdgOpen()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Dim opener As String = IO.Path.Combine(folder, "xdg-open")
        ' The fake xdg-open writes its first argument to the file "opened". Putting its folder
        ' first in PATH makes the Shell call find it. The & in the URL checks that the URL arrives
        ' as one argument.
        IO.File.WriteAllText(opener, "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & folder & "/opened""" & vbLf)
        Shell("chmod +x " & opener, AppWinStyle.Hide, True)
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & path)
        Try
            Using f = ShownForm1()
                f.txtURL.Text = "http://example.test/page.html?a=1&b=2"
                f.cmdSiteDisp.PerformClick()
            End Using
            Dim opened As String = IO.Path.Combine(folder, "opened")
            ' Shell does not wait, so the test polls for the file for up to 100 × 100 ms.
            For i As Integer = 1 To 100
                If IO.File.Exists(opened) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("http://example.test/page.html?a=1&b=2", IO.File.ReadAllText(opened))
        Finally
            ' PATH is restored and the folder deleted even if the assertion fails.
            Environment.SetEnvironmentVariable("PATH", path)
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
