Imports System.Text

Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' 文字列の共通処理です。バイト数はShift_JISで数えます。
    ''' </summary>
    Public Class SharedString

        ''' <summary>
        ''' One encoding instance is shared by every method here.
        ''' </summary>
        Private Shared ReadOnly SJis As Encoding = Encoding.GetEncoding(932)

        ''' <summary>
        ''' Shift_JISでのバイト数を返します。
        ''' </summary>
        Public Shared Function GetByteCount(ByVal value As String) As Integer
            If value Is Nothing Then Return 0
            Return SJis.GetByteCount(value)
        End Function

        Public Shared Function GetByteCount(ByVal value As Char) As Integer
            Return SJis.GetByteCount(value.ToString())
        End Function

        ''' <summary>
        ''' 先頭からShift_JISで指定バイト数以内に収まる部分を返します。全角文字は途中で分割しません。
        ''' </summary>
        Public Shared Function ByteSubString(ByVal value As String, ByVal byteLength As Integer) As String
            If value Is Nothing Then Return ""
            Dim count As Integer = 0
            For i As Integer = 0 To value.Length - 1
                ' Bytes add up per character, so a double-byte character is never split: "aあb"
                ' with byteLength 2 passes a (1), reaches 3 at あ and returns "a".
                count += SJis.GetByteCount(value(i).ToString())
                If count > byteLength Then Return value.Substring(0, i)
            Next
            ' Reached when everything fits; a negative byteLength gives "" at the first character,
            ' and an empty value comes back as "".
            Return value
        End Function

    End Class
End Namespace
