Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' 表示書式の付け外しを行う共通処理です。桁数が合わない値はそのまま返します。
    ''' </summary>
    Public Class SharedFormat

        ''' <summary>"1234567" → "123-4567"</summary>
        Public Shared Function ZipF(ByVal value As String) As String
            ' Seven characters become "123-4567"; any other length, such as a six-digit value,
            ' comes back unchanged through OriginalF.
            Return OriginalF(value, "@@@-@@@@")
        End Function

        ''' <summary>"123-4567" → "1234567"</summary>
        Public Shared Function ZipUnF(ByVal value As String) As String
            ' Every hyphen is removed wherever it is, so "12-34-567" also becomes "1234567"; no
            ' length check is made here.
            Return value.Replace("-", "")
        End Function

        ''' <summary>"20261215" → "2026/12/15"</summary>
        Public Shared Function DateYmdF(ByVal value As String) As String
            Return OriginalF(value, "@@@@/@@/@@")
        End Function

        ''' <summary>"2026/12/15" → "20261215"</summary>
        Public Shared Function DateYmdUnF(ByVal value As String) As String
            Return value.Replace("/", "")
        End Function

        ''' <summary>"202612" → "2026/12"</summary>
        Public Shared Function DateYmF(ByVal value As String) As String
            Return OriginalF(value, "@@@@/@@")
        End Function

        ''' <summary>"2026/12" → "202612"</summary>
        Public Shared Function DateYmUnF(ByVal value As String) As String
            Return value.Replace("/", "")
        End Function

        ''' <summary>"261215" → "26/12/15"</summary>
        Public Shared Function DateSYmdF(ByVal value As String) As String
            ' The year has two digits here, so the input must be exactly six characters long.
            Return OriginalF(value, "@@/@@/@@")
        End Function

        ''' <summary>"1215" → "12/15"</summary>
        Public Shared Function DateMdF(ByVal value As String) As String
            Return OriginalF(value, "@@/@@")
        End Function

        ''' <summary>
        ''' 書式の "@" を先頭から値の文字で置き換えます。"@" の数と値の長さが違う場合は値をそのまま返します。
        ''' </summary>
        Public Shared Function OriginalF(ByVal value As String, ByVal format As String) As String
            ' Null gives an empty string rather than Nothing.
            If value Is Nothing Then Return ""
            ' Example: "@@@@/@@" holds six placeholders, so "202612" becomes "2026/12" while
            ' "20261" is returned as is; this check also keeps value(i) from running past the end.
            If format.Count(Function(c) c = "@"c) <> value.Length Then Return value
            Dim sb As New System.Text.StringBuilder
            Dim i As Integer = 0
            For Each c As Char In format
                If c = "@"c Then
                    ' i advances only on placeholders, so literal characters such as "/" are
                    ' copied without using up a character of value.
                    sb.Append(value(i))
                    i += 1
                Else
                    sb.Append(c)
                End If
            Next
            Return sb.ToString()
        End Function

    End Class
End Namespace
