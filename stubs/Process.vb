' A stand-in for System.Diagnostics.Process, compiled into the program off Windows only (see
' src/MidashiChecker.vbproj): under Mono, Process.Start(url) throws "Cannot find the specified
' file" instead of opening the URL. This one hands the URL to xdg-open, the desktop's opener.
Namespace Global.System.Diagnostics
    Friend Class Process
        Public Shared Sub Start(fileName As String)
            Shell("xdg-open """ & fileName & """", AppWinStyle.NormalFocus)
        End Sub
    End Class
End Namespace
