Imports System.Globalization

Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' 日付の共通処理です。
    ''' </summary>
    Public Class SharedDate

        ''' <summary>
        ''' "yyyy/MM/dd" または "yyyyMMdd" の文字列を日付に変換します。
        ''' </summary>
        Public Shared Function ConvertDate(ByVal value As String) As Date
            ' Only these two exact patterns pass, read with the invariant culture; a value such as
            ' "2026-12-15" or "2026/1/05" makes ParseExact throw FormatException.
            Return Date.ParseExact(value, New String() {"yyyy/MM/dd", "yyyyMMdd"}, _
                                   CultureInfo.InvariantCulture, DateTimeStyles.None)
        End Function

    End Class
End Namespace
