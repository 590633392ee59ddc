''' <summary>
''' Marker-based string helpers: each finds the first sFrom with 1-based InStr and subtracts 1 to
''' get the 0-based index right after it. FindChr returns the text up to the next sTo, InsChr
''' inserts text there, and DelChr removes that span but keeps both markers.
''' </summary>
Module Module1
    Public Function FindChr(ByVal sFrom As String, ByVal sTo As String, ByVal sData As String)
        Dim sRet As Object = ""
        Try
            Dim lenStart As Integer = InStr(sData, sFrom)
            If lenStart > 0 Then
                Dim lenEnd As Integer = InStr(lenStart + sFrom.Length, sData, sTo)
                ' With sData "a[bc]d" and markers "[" and "]", lenStart is 2 and lenEnd is 5, so
                ' Substring(2, 2) yields "bc".
                sRet = sData.Substring(lenStart + sFrom.Length - 1, lenEnd - lenStart - sFrom.Length)
            End If
        Catch ex As Exception
            sRet = ""
        End Try
        Return sRet
    End Function
    Public Function InsChr(ByVal sFrom As String, ByVal sInsData As String, ByVal sData As String)
        Dim sRet As Object = sData
        Dim lenStart As Integer = InStr(sData, sFrom)

        If lenStart > 0 Then
            sRet = sData.Insert(lenStart + sFrom.Length - 1, sInsData)
        End If
        Return sRet
    End Function
    Public Function DelChr(ByVal sFrom As String, ByVal sTo As String, ByVal sData As String)
        Dim sRet As Object
        Try
            sRet = sData
            Dim lenStart As Integer = InStr(sData, sFrom)

            If lenStart > 0 Then
                Dim lenEnd As Integer = InStr(lenStart + sFrom.Length, sData, sTo)
                sRet = sData.Remove(lenStart + sFrom.Length - 1, lenEnd - lenStart - sFrom.Length)
            End If
        Catch ex As Exception
            ' A missing sTo makes lenEnd 0, so the negative length throws and the unchanged input
            ' is returned.
            sRet = sData
        End Try
        Return sRet
    End Function

End Module
