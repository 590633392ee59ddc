' A stand-in for the WebBrowser control, compiled into the program off Windows only (see
' src/MidashiChecker.vbproj): under Mono the WebBrowser has no engine and its DocumentStream is
' always Nothing. This one shows nothing; it downloads the page, and has only the members that
' Form1 uses.
Namespace Global.System.Windows.Forms
    Friend Class WebBrowser
        Inherits Control

        Private client As Net.WebClient
        Private page As Byte() = {}

        Public Property ScriptErrorsSuppressed As Boolean

        ''' <summary>
        ''' Loading from Navigate until the download ends, then Complete.
        ''' </summary>
        Public Property ReadyState As WebBrowserReadyState = WebBrowserReadyState.Uninitialized

        ''' <summary>
        ''' The charset that the response's Content-Type names, else utf-8; read as Document.Encoding.
        ''' </summary>
        Public Property Encoding As String = "utf-8"

        Public ReadOnly Property IsBusy As Boolean
            Get
                Return ReadyState = WebBrowserReadyState.Loading
            End Get
        End Property

        Public ReadOnly Property DocumentStream As IO.Stream
            Get
                Return New IO.MemoryStream(page)
            End Get
        End Property

        Public ReadOnly Property Document As WebBrowser
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Starts downloading the page, cancelling a download still under way.
        ''' </summary>
        Public Sub Navigate(urlString As String)
            If client IsNot Nothing Then client.CancelAsync()
            client = New Net.WebClient()
            AddHandler client.DownloadDataCompleted, AddressOf Downloaded
            ReadyState = WebBrowserReadyState.Loading
            client.DownloadDataAsync(New Uri(urlString))
        End Sub

        Private Sub Downloaded(sender As Object, e As Net.DownloadDataCompletedEventArgs)
            If sender IsNot client Then Return
            page = {}
            Encoding = "utf-8"
            ' A failed download completes with an empty page.
            If e.Error Is Nothing Then
                page = e.Result
                Dim charset As String = Global.System.Text.RegularExpressions.Regex.Match(client.ResponseHeaders("Content-Type") & "", "charset=([^;\s]+)").Groups(1).Value
                If charset <> "" Then Encoding = charset
            End If
            ReadyState = WebBrowserReadyState.Complete
        End Sub
    End Class
End Namespace
