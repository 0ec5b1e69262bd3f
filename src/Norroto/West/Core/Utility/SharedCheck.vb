Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' 入力値の判定を行う共通処理です。
    ''' </summary>
    Public Class SharedCheck

        ''' <summary>
        ''' 半角数字だけの場合はTrueです。
        ''' </summary>
        Public Shared Function IsNumber(ByVal value As String) As Boolean
            ' Requires at least one digit, so "" is False. Signs, spaces and decimal points all
            ' fail.
            Return Regex.IsMatch(value, "^[0-9]+$")
        End Function

        ''' <summary>
        ''' 符号と小数点を含む数値の場合はTrueです。
        ''' </summary>
        Public Shared Function IsNumeric(ByVal value As String) As Boolean
            ' Example: "-12.5" is True, while ".5", "1." and "+1" are False, because the sign is
            ' optional and a dot needs digits on both sides.
            Return Regex.IsMatch(value, "^-?[0-9]+(\.[0-9]+)?$")
        End Function

        ''' <summary>
        ''' 数値で、マイナスの可否、整数部の桁数(0以下は制限なし)、小数部の桁数(0は小数なし)を満たす場合はTrueです。
        ''' </summary>
        Public Shared Function IsNumeric(ByVal value As String, ByVal isMinus As Boolean, ByVal seisu As Integer, ByVal syosu As Integer) As Boolean
            ' Example: isMinus True, seisu 3, syosu 2 builds ^-?[0-9]{1,3}(\.[0-9]{1,2})?$, so
            ' "-123.45" passes and "1234" and "1.234" fail. A syosu of 0 or less allows no decimal
            ' part.
            Dim pattern As String = "^" & If(isMinus, "-?", "") & _
                If(seisu > 0, "[0-9]{1," & seisu & "}", "[0-9]+") & _
                If(syosu > 0, "(\.[0-9]{1," & syosu & "})?", "") & "$"
            Return Regex.IsMatch(value, pattern)
        End Function

        ''' <summary>
        ''' すべてが半角文字(Shift_JISで1バイト)の場合はTrueです。
        ''' </summary>
        Public Shared Function IsNarrowChar(ByVal value As String) As Boolean
            ' Compares the SharedString byte count with the character count. For "" both are 0, so
            ' the result is True.
            Return SharedString.GetByteCount(value) = value.Length
        End Function

        ''' <summary>
        ''' すべてが全角文字(Shift_JISで2バイト)の場合はTrueです。
        ''' </summary>
        Public Shared Function IsWideChar(ByVal value As String) As Boolean
            ' A string passes only when every character counts two bytes. "" also gives True,
            ' because 0 equals 0 * 2.
            Return SharedString.GetByteCount(value) = value.Length * 2
        End Function

        ''' <summary>
        ''' 英大文字を含まない場合はTrueです。
        ''' </summary>
        Public Shared Function IsLowerChar(ByVal value As String) As Boolean
            ' Char.IsUpper covers any Unicode uppercase letter. Digits and symbols pass, and "" is
            ' True.
            Return Not value.Any(Function(c) Char.IsUpper(c))
        End Function

        ''' <summary>
        ''' 英小文字を含まない場合はTrueです。
        ''' </summary>
        Public Shared Function IsUpperChar(ByVal value As String) As Boolean
            ' The mirror of IsLowerChar: any lowercase character makes it False, and "" is True.
            Return Not value.Any(Function(c) Char.IsLower(c))
        End Function

        ''' <summary>yyyy/MM/dd の正しい日付の場合はTrueです。</summary>
        Public Shared Function IsLongDateF(ByVal value As String) As Boolean
            ' Exact format in the invariant culture, so calendar validity is checked. Example:
            ' "2023/02/30" is False.
            Return IsDate(value, "yyyy/MM/dd")
        End Function

        ''' <summary>yyyy/MM の正しい年月の場合はTrueです。</summary>
        Public Shared Function IsShortDateF(ByVal value As String) As Boolean
            Return IsDate(value, "yyyy/MM")
        End Function

        ''' <summary>yyyyMMdd の正しい日付の場合はTrueです。</summary>
        Public Shared Function IsLongDateUf(ByVal value As String) As Boolean
            Return IsDate(value, "yyyyMMdd")
        End Function

        ''' <summary>yyyyMM の正しい年月の場合はTrueです。</summary>
        Public Shared Function IsShortDateUf(ByVal value As String) As Boolean
            Return IsDate(value, "yyyyMM")
        End Function

        ''' <summary>MMdd の正しい月日(2月29日を含む)の場合はTrueです。</summary>
        Public Shared Function IsMonthDateUf(ByVal value As String) As Boolean
            ' Prefixing the leap year 2000 lets "0229" pass, while "1301" or "0230" still fail.
            Return IsDate("2000" & value, "yyyyMMdd")
        End Function

        ''' <summary>ファイルが存在する場合はTrueです。</summary>
        Public Shared Function IsFilePath(ByVal value As String) As Boolean
            ' File.Exists returns False for a folder, an invalid path or Nothing, so this never
            ' throws on bad input.
            Return File.Exists(value)
        End Function

        ''' <summary>ファイルパスの親フォルダが存在する場合はTrueです。</summary>
        Public Shared Function IsDirectoryPathWithFile(ByVal value As String) As Boolean
            Try
                Dim dir As String = Path.GetDirectoryName(value)
                ' A bare file name gives "" and a root such as "C:\" gives Nothing, and both count
                ' as False.
                Return Not String.IsNullOrEmpty(dir) AndAlso Directory.Exists(dir)
            Catch ex As ArgumentException
                ' Invalid path characters make GetDirectoryName throw ArgumentException, which is
                ' treated as False.
                Return False
            End Try
        End Function

        ''' <summary>フォルダが存在する場合はTrueです。</summary>
        Public Shared Function IsDirectoryPath(ByVal value As String) As Boolean
            ' True only for an existing folder. A file path gives False.
            Return Directory.Exists(value)
        End Function

        Private Shared Function IsDate(ByVal value As String, ByVal format As String) As Boolean
            Dim d As Date
            ' Only success matters; the parsed date in d is discarded.
            Return Date.TryParseExact(value, format, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
        End Function

    End Class
End Namespace
