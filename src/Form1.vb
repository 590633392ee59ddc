' Searches the web for a keyword and lists result titles with their URLs, then pulls the H1–H4
' headings from a chosen page and can save them as CSV. A search sends the encoded keyword to
' My.Settings.SearchURL through GetWeb, and GetGoogle scrapes title and link pairs into tblResult,
' which gridRData shows. A check fetches the typed or selected URL through the WebBrowser control,
' lowers the case of some tags and passes the HTML to GetHTag, which fills tblHTag through DelTag.
' The shared flag bUseBrowser, set by each caller before GetWeb runs, picks the HTTP path or the
' browser path. On the browser path, Timer1 and m_bTimeOut bound the wait by the configured
' timeout.
Imports System.ComponentModel
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web.HttpUtility
Imports System.Text.RegularExpressions

Public Class Form1

    ''' <summary>
    ''' Sent as the user agent on every GetWeb call from this form.
    ''' </summary>
    Private USERAGENT = "Mozilla/5.0 (Windows NT 6.1; WOW64; Trident/7.0; NP06; rv:11.0) like Gecko"

    ''' <summary>
    ''' Picks GetWeb's fetch path: False uses HttpWebRequest and True uses the webSourceGet browser
    ''' control. GetGoogle sets it to False and cmdCheck_Click sets it to True, so it must be set
    ''' before each GetWeb call.
    ''' </summary>
    Public bUseBrowser As Boolean

    ''' <summary>
    ''' Bound to gridRData, with the columns タイトル and URL added in Form1_Load. GetGoogle fills rows
    ''' by index from 0, so the table must be empty before a search.
    ''' </summary>
    Public tblResult As New DataTable
    ''' <summary>
    ''' Bound to gridHTag, with the columns タグ and 見出し. GetHTag fills rows by index from 0.
    ''' </summary>
    Public tblHTag As New DataTable

    ''' <summary>
    ''' Set only by Timer1_Tick and polled by GetWeb's wait loop, which resets it to False before
    ''' each wait.
    ''' </summary>
    Private m_bTimeOut As Boolean    'タイムアウトしたかどうか

    '応用設定の取り込み
    Private iTimeout As Integer
    ''' <summary>
    ''' Clearing comes before the blank check, so an empty keyword leaves an empty list rather than
    ''' stale results. It also keeps GetGoogle's row counter aligned with the table.
    ''' </summary>
    Private Sub cmdKensaku_Click(sender As Object, e As EventArgs) Handles cmdKensaku.Click
        tblResult.Clear()
        If txtKeyword.Text.Trim = "" Then Exit Sub

        Dim sKeyword As String = txtKeyword.Text

        GetGoogle(sKeyword, 0)

    End Sub
    '
    '   googleから検索結果を取り出す
    '
    '   sKeyWord:検索文字列
    '   iMenu：メニュー
    '          0-デフォルト
    '
    '
    '***************************************************************
    Public Function GetGoogle(ByVal sKeyWord As String, iMenu As Integer) As String
        Dim sDisp As String = ""
        ' The search page always goes through HttpWebRequest, never through the browser control.
        bUseBrowser = False


        ' Encoding makes spaces and non-ASCII text fit in a query string. The result is appended
        ' directly to the end of SearchURL.
        sKeyWord = System.Web.HttpUtility.UrlEncode(sKeyWord)
        Dim sURL As String = My.Settings.SearchURL & sKeyWord
        Dim sData As String = GetWeb(sURL, USERAGENT)
        ' Each match is one result block, running from this div up to the first following "</h3>".
        ' Title and link are then looked for only inside that block. Without
        ' RegexOptions.Singleline, "." stops at line breaks, so a block split across lines is not
        ' matched.
        Dim rc As MatchCollection = Regex.Matches(sData, "<div class=""TbwUpd NJjxre"">(.*?)</h3>")
        Dim count As Integer = 0
        For Each m As Match In rc
            Dim sTitle As String = ""
            Dim sHRef As String = ""
            Dim oRegEx As Regex = New Regex("<h3 class=""LC20lb DKV0Md"">(.*?)</h3>", RegexOptions.IgnoreCase)
            'オブジェクトに一致した部分を取得
            Dim oMatch As Match = oRegEx.Match(m.Value)
            If oMatch.Success = True Then
                Console.WriteLine(oMatch.Groups(1).Value)
                sTitle = oMatch.Groups(1).Value
                ' Only these span and b tags are stripped from the title; any other markup stays.
                sTitle = sTitle.Replace("<span>", "")
                sTitle = sTitle.Replace("</span>", "")
                sTitle = sTitle.Replace("<b>", "")
                sTitle = sTitle.Replace("</b>", "")
            End If

            ' Takes the first quoted href in the block as the result's link.
            oRegEx = New Regex("a href=""(.*?)""", RegexOptions.IgnoreCase)
            'オブジェクトに一致した部分を取得
            oMatch = oRegEx.Match(m.Value)
            If oMatch.Success = True Then
                Console.WriteLine(oMatch.Groups(1).Value)
                sHRef = oMatch.Groups(1).Value
                sHRef = sHRef.Replace("<b>", "")
                sHRef = sHRef.Replace("</b>", "")
            End If

            ' A block becomes a row only when both a title and a link were found. count equals the
            ' number of rows added so far, so Rows(count) is the row just added.
            If sTitle <> "" And sHRef <> "" Then
                tblResult.Rows.Add()
                tblResult.Rows(count).Item("タイトル") = sTitle
                tblResult.Rows(count).Item("URL") = sHRef
                count += 1
            End If


        Next


        Return sDisp

    End Function

    '
    'Webサイトに接続するための共通関数
    '
    '   sRequestUriString：URL
    '   sUserAgent：ユーザーエージェント
    '
    '***************************************************************
    Public Function GetWeb(ByVal sRequestUriString As String, ByVal sUserAgent As String) As Object
        Dim resData As String
        Try

            ' The browser path runs scripts and waits for the page to finish loading.
            If bUseBrowser = True Then

                webSourceGet.Navigate(sRequestUriString)

                ' A setting of 0 or less falls back to 10 seconds, so the interval is 10 × 1000 =
                ' 10000 ms. The value is written back into iTimeout and stays until SetAppConfig
                ' reloads it.
                If iTimeout <= 0 Then iTimeout = 10

                Timer1.Enabled = True
                Timer1.Interval = iTimeout * 1000
                m_bTimeOut = False
                ' DoEvents keeps the message loop running so the page can load and Timer1_Tick can
                ' fire. The loop ends when the document is complete and not busy, or on a timeout,
                ' which shows a message and returns "".
                Do
                    Application.DoEvents()
                    If m_bTimeOut = True Then
                        Timer1.Enabled = False
                        MessageBox.Show("タイムアウトしました。")
                        Return ""
                    End If
                Loop Until webSourceGet.ReadyState = WebBrowserReadyState.Complete And Not webSourceGet.IsBusy
                Timer1.Enabled = False

                ' Copies the whole DocumentStream into a buffer sized to the stream length, then
                ' decodes it with the encoding the loaded document reports.
                Dim b As Byte() = New Byte(webSourceGet.DocumentStream.Length - 1) {}
                webSourceGet.DocumentStream.Read(b, 0, CInt(webSourceGet.DocumentStream.Length))
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(webSourceGet.Document.Encoding)
                resData = enc.GetString(b)
            Else
                Console.WriteLine(sUserAgent)

                Dim request As HttpWebRequest = WebRequest.Create(sRequestUriString)

                ' With Proxy set to Nothing, the request goes out directly instead of through the
                ' system proxy.
                request.Proxy = Nothing
                If sUserAgent <> "" Then
                    request.UserAgent = sUserAgent
                End If

                Using response As HttpWebResponse = request.GetResponse()
                    Dim enc As Encoding
                    ' When the server sends no charset, the text is decoded as UTF-8.
                    If response.CharacterSet = "" Then
                        enc = Encoding.GetEncoding("UTF-8")
                    Else
                        ' 文字コードを指定する
                        enc = Encoding.GetEncoding(response.CharacterSet)
                    End If
                    Console.WriteLine("charset=" + response.CharacterSet)

                    'テキストの取得
                    Dim resStream As Stream = response.GetResponseStream()
                    Dim sr As StreamReader = New StreamReader(resStream, enc)
                    resData = sr.ReadToEnd()

                    sr.Close()
                End Using
            End If

            Return resData
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return ""
        End Try
    End Function

    Private Sub cmdCheck_Click(sender As Object, e As EventArgs) Handles cmdCheck.Click
        Dim sStartURL As String = ""

        ' Page checks use the browser path in GetWeb.
        bUseBrowser = True

        ' GetHTag writes rows by index starting at 0, so the table is cleared first.
        tblHTag.Clear()

        ' Text in txtURL takes priority; otherwise the URL is read from the hidden URL column of
        ' the selected search result.
        If txtURL.Text.Trim <> "" Then
            sStartURL = txtURL.Text
        Else
            If gridRData.SelectedRows.Count > 0 Then
                sStartURL = gridRData.Rows(gridRData.SelectedRows(0).Index).Cells(gridRData.Columns("URL").Index).Value.ToString
            End If
        End If

        If sStartURL <> "" Then
            Dim sData As String = GetWeb(sStartURL, USERAGENT)
            ' GetHTag's split and match patterns recognize only lowercase tags, so these uppercase
            ' forms are lowered. Mixed-case forms such as "<H1" written as "<h1" already pass, but
            ' others such as "<Title>" stay as they are.
            sData = sData.Replace("<TITLE>", "<title>")
            sData = sData.Replace("</TITLE>", "</title>")
            sData = sData.Replace("<H1>", "<h1>")
            sData = sData.Replace("</H1>", "</h1>")
            sData = sData.Replace("<H2>", "<h2>")
            sData = sData.Replace("</H2>", "</h2>")
            sData = sData.Replace("<H3>", "<h3>")
            sData = sData.Replace("</H3>", "</h3>")
            sData = sData.Replace("<H4>", "<h4>")
            sData = sData.Replace("</H4>", "</h4>")
            sData = sData.Replace("<IMG", "<img")

            GetHTag(sData)

        End If

    End Sub

    '
    'HTMLからHタグを取り出す
    '
    '   sHtml:HTML文字列
    '
    '***************************************************************
    Public Function GetHTag(ByVal sHtml As String) As String
        Dim sResult As String = ""

        ' Removing line breaks lets "(.*?)" reach closing tags that were on later lines. The
        ' quotes and entities removed next never appear in the headings.
        sHtml = sHtml.Replace(vbCrLf, "")
        sHtml = sHtml.Replace(vbTab, "")
        sHtml = sHtml.Replace(vbLf, "")
        sHtml = sHtml.Replace(vbCr, "")
        '全ての「"」を削除
        sHtml = sHtml.Replace(ControlChars.Quote, "")
        '全ての「&lt;」を削除
        sHtml = sHtml.Replace("&lt;", "")
        '全ての「&gt;」を削除
        sHtml = sHtml.Replace("&gt;", "")
        '全ての「&amp;」を削除
        sHtml = sHtml.Replace("&amp;", "")
        '全ての「&quot;」を削除
        sHtml = sHtml.Replace("&quot;", "")
        '全ての「&#39;」を削除(')
        sHtml = sHtml.Replace("&#39;", "")
        '全ての「&nbsp;」を削除(半角スペース)
        sHtml = sHtml.Replace("&nbsp;", "")

        Dim iIndex As Integer = 0

        Dim sary() As String
        Dim s As String
        Dim sw As String

        ' Each piece after the first begins right after a heading's opening "<hN". The first piece
        ' is the text before any heading and is skipped.
        sary = System.Text.RegularExpressions.Regex.Split(sHtml, "<h1|<h2|<h3|<h4")
        Console.WriteLine(sary.Count)

        For Each s In sary

            If iIndex = 0 Then
                iIndex += 1
            Else
                ' Re-prefixing restores a "<h" so the regex can match; group 2 absorbs the filler.
                ' For example, "<h2>Hello</h2>" splits to ">Hello</h2>…", becomes
                ' "<h1|2|3|4>Hello</h2>…", and gives group 3 "Hello" and group 4 "2". The level
                ' therefore comes from the closing tag.
                s = "<h1|2|3|4" & s


                Dim rc As Match = Regex.Match(s, "<h(1|2|3|4)(.*?)>(.*?)</h(1|2|3|4)>")
                sw = rc.Groups(4).Value
                ' If no closing tag follows, group 4 is "" and no case matches, so no row is
                ' added. iIndex then stays one above the next free row index.
                Select Case sw
                    Case "1"
                        tblHTag.Rows.Add()
                        tblHTag.Rows(iIndex - 1).Item("タグ") = "H1"
                        tblHTag.Rows(iIndex - 1).Item("見出し") = DelTag(rc.Groups(3).Value)
                        iIndex += 1
                    Case "2"
                        tblHTag.Rows.Add()
                        tblHTag.Rows(iIndex - 1).Item("タグ") = "H2"
                        tblHTag.Rows(iIndex - 1).Item("見出し") = DelTag(rc.Groups(3).Value)
                        iIndex += 1
                    Case "3"
                        tblHTag.Rows.Add()
                        tblHTag.Rows(iIndex - 1).Item("タグ") = "H3"
                        tblHTag.Rows(iIndex - 1).Item("見出し") = DelTag(rc.Groups(3).Value)
                        iIndex += 1
                    Case "4"
                        tblHTag.Rows.Add()
                        tblHTag.Rows(iIndex - 1).Item("タグ") = "H4"
                        tblHTag.Rows(iIndex - 1).Item("見出し") = DelTag(rc.Groups(3).Value)
                        iIndex += 1
                End Select
                Console.WriteLine(rc.Groups(3).Value)
                Console.WriteLine(rc.Groups(4).Value)
            End If
        Next

        Return sResult

    End Function

    ''' <summary>
    ''' Columns are added before DataSource is set, so each grid takes them. The URL column is
    ''' hidden but kept, so handlers can still read the selected row's URL.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Gridの設定
        'ヘッダーの設定
        tblResult.Columns.Add(New DataColumn("タイトル"))
        tblResult.Columns.Add(New DataColumn("URL"))
        gridRData.AllowUserToAddRows = False
        gridRData.AllowUserToDeleteRows = False
        gridRData.RowHeadersVisible = False
        gridRData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        gridRData.DataSource = tblResult
        '列の自動サイズ調整
        gridRData.Columns("URL").Width = 100
        gridRData.Columns("URL").Visible = False
        gridRData.Columns("タイトル").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        gridRData.ReadOnly = True

        'ヘッダーの設定
        tblHTag.Columns.Add(New DataColumn("タグ"))
        tblHTag.Columns.Add(New DataColumn("見出し"))
        gridHTag.AllowUserToAddRows = False
        gridHTag.AllowUserToDeleteRows = False
        gridHTag.RowHeadersVisible = False
        gridHTag.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        gridHTag.MultiSelect = False
        gridHTag.DataSource = tblHTag
        gridHTag.ReadOnly = True
        '列の自動サイズ調整
        '最後の列の幅だけを自動調整する
        gridHTag.Columns("見出し").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        gridHTag.Columns("タグ").AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        ' Stops script-error dialogs from pages loaded on the browser path.
        webSourceGet.ScriptErrorsSuppressed = True

        'アプリケーション定義ファイルの値をセット
        SetAppConfig()

    End Sub

    ''' <summary>
    ''' Runs the split and regex on a fixed string and prints the pieces to the console. Unlike
    ''' GetHTag, pieces are not re-prefixed here. For "&lt;h1&gt;ggga&lt;/h1&gt;", the pieces "" and
    ''' "&gt;ggga&lt;/h1&gt;" contain no "&lt;h", so both printed groups are empty.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim sHtml As String = "<h1>ggga</h1>"


        Dim sary() As String = System.Text.RegularExpressions.Regex.Split(sHtml, "<h1|<h2|<h3|<h4")
        Console.WriteLine(sary.Count)
        Dim s As String

        For Each s In sary
            Console.WriteLine("**********************************************")
            Console.WriteLine(s)

            Dim rc As Match = Regex.Match(s, "<h(1|2|3|4)(.*?)>(.*?)</h(1|2|3|4)>")
            Console.WriteLine(rc.Groups(3).Value)
            Console.WriteLine(rc.Groups(4).Value)

        Next

    End Sub

    '
    'HTMLタグを取り除く
    Public Function DelTag(ByVal sHtml As String) As String
        Dim sResult As String = sHtml

        ' A heading holding an image becomes the marker 【画像】. Uppercase "<IMG" is caught only
        ' because cmdCheck_Click lowers it first.
        If sHtml.IndexOf("<img") <> -1 Then
            sResult = "【画像】"
        Else

            Dim sNextHtml As String = sHtml
            Dim sAfterHtml As String = ""
            sAfterHtml = DelChr("<", ">", sNextHtml)
            sAfterHtml = sAfterHtml.Replace("<>", "")

            ' Repeats DelChr with "<" and ">" and the removal of "<>" until a pass leaves the
            ' string unchanged. What remains at that point, trimmed, is the heading text.
            Do While sNextHtml <> sAfterHtml
                sNextHtml = sAfterHtml
                sAfterHtml = DelChr("<", ">", sNextHtml)
                sAfterHtml = sAfterHtml.Replace("<>", "")

            Loop
            sResult = sAfterHtml.Trim
        End If

        Return sResult
    End Function

    ''' <summary>
    ''' Opens the chosen URL with Process.Start, which hands it to the system's default handler. It
    ''' uses the same URL priority as cmdCheck_Click.
    ''' </summary>
    Private Sub cmdSiteDisp_Click(sender As Object, e As EventArgs) Handles cmdSiteDisp.Click
        Dim sStartURL As String = ""

        If txtURL.Text.Trim <> "" Then
            sStartURL = txtURL.Text
        Else
            If gridRData.SelectedRows.Count > 0 Then
                sStartURL = gridRData.Rows(gridRData.SelectedRows(0).Index).Cells(gridRData.Columns("URL").Index).Value.ToString
            End If
        End If

        If sStartURL <> "" Then
            System.Diagnostics.Process.Start(sStartURL)
        End If

    End Sub

    '
    'ファイルセーブ
    '
    '
    '
    '********************************************************
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' SetSaveDat returns "" when gridHTag has no rows, and then no dialog is shown.
        Dim sData As String = SetSaveDat()

        If sData <> "" Then


            Dim sfd As New SaveFileDialog()

            sfd.FileName = "新しいファイル.csv"
            'はじめに表示されるフォルダを指定する
            sfd.InitialDirectory = "C:\"

            '[ファイルの種類]で表示される最初の値を設定する
            sfd.Filter = "CSVファイル(*.csv)|*.csv|テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
            'はじめのファイルの種類を設定する
            sfd.FilterIndex = 0
            'タイトルを設定する
            sfd.Title = "保存先のファイルを選択してください"
            'ダイアログを表示する前に現在のディレクトリを復元するようにする
            sfd.RestoreDirectory = True
            '既に存在するファイル名を指定したとき警告する
            'デフォルトでTrueなので指定する必要はない
            sfd.OverwritePrompt = True
            '存在しないパスが指定されたとき警告を表示する
            'デフォルトでTrueなので指定する必要はない
            sfd.CheckPathExists = True

            'ダイアログを表示する
            If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Overwrites the chosen file (append is False) and writes the text in Shift_JIS.
                Dim sw As New System.IO.StreamWriter(sfd.FileName, _
                    False, System.Text.Encoding.GetEncoding("shift_jis"))

                sw.Write(sData)
                sw.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one "tag,heading" line per gridHTag row, in grid order, each ending in CRLF,
    ''' including the last. For example, an H2 row with the heading a,b gives the line H2,"a,b".
    ''' </summary>
    Public Function SetSaveDat() As String
        Dim sBuf As String = ""
        For i As Integer = 0 To gridHTag.RowCount - 1
            sBuf = sBuf + gridHTag.Rows(i).Cells(gridHTag.Columns("タグ").Index).Value + ","
            Dim sMidashi As String = gridHTag.Rows(i).Cells(gridHTag.Columns("見出し").Index).Value
            ' A heading holding a comma or a quote is put in quotes, its quotes doubled.
            If sMidashi.Contains(",") Or sMidashi.Contains("""") Then sMidashi = """" & sMidashi.Replace("""", """""") & """"
            sBuf += sMidashi
            sBuf += vbCrLf
        Next

        Return sBuf

    End Function

    Private Sub cmdURLClear_Click(sender As Object, e As EventArgs) Handles cmdURLClear.Click
        txtURL.Text = ""
    End Sub

    ''' <summary>
    ''' Raises the timeout flag once and stops the timer, so each wait in GetWeb gets at most one
    ''' tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        m_bTimeOut = True
        Timer1.Enabled = False
    End Sub

    Private Sub ファイルに保存ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ファイルに保存ToolStripMenuItem.Click
        ' PerformClick reuses cmdSave_Click, so the menu and the button save the same way.
        cmdSave.PerformClick()

    End Sub

    Private Sub 閉じるToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 閉じるToolStripMenuItem.Click
        Me.Close()


    End Sub

    ''' <summary>
    ''' Settings are reloaded after the opdisp dialog closes, so a timeout changed there applies to
    ''' the next browser fetch.
    ''' </summary>
    Private Sub タイムアウト値ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles タイムアウト値ToolStripMenuItem.Click
        'オプション設定画面の表示
        Dim odp As New opdisp

        odp.ShowDialog()

        SetAppConfig()

    End Sub
    '
    'config値の取り込み
    '
    Private Sub SetAppConfig()
        ' Reload rereads the stored settings and drops unsaved in-memory changes before Timeout is
        ' copied into iTimeout.
        My.Settings.Reload()
        iTimeout = My.Settings.Timeout


    End Sub
End Class
