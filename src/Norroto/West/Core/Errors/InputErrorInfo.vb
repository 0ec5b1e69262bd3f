Namespace Norroto.West.Core.Errors
    ''' <summary>
    ''' コントロールのエラーメッセージを保持するクラスです。
    ''' メッセージ内の "\n" は改行位置の目印で、表示する側で改行に置き換えるか取り除きます。
    ''' </summary>
    Public Class InputErrorInfo

        ''' <summary>
        ''' Messages in the order they were added, with duplicates and empty strings kept as given.
        ''' </summary>
        Private _errorMessageList As New List(Of String)

        ''' <summary>
        ''' エラーメッセージを追加します。
        ''' </summary>
        Public Sub AddError(ByVal message As String)
            ' The message is not checked, so Nothing is stored and later joins as an empty string.
            _errorMessageList.Add(message)
        End Sub

        ''' <summary>
        ''' エラーメッセージの件数です。
        ''' </summary>
        Public ReadOnly Property ErrorCount() As Integer
            Get
                Return _errorMessageList.Count
            End Get
        End Property

        ''' <summary>
        ''' エラーメッセージの一覧です。
        ''' </summary>
        Public ReadOnly Property ErrorMessageList() As IEnumerable(Of String)
            Get
                ' The underlying list is returned as IEnumerable, so messages added later show up
                ' in it.
                Return _errorMessageList
            End Get
        End Property

        ''' <summary>
        ''' すべてのエラーメッセージを区切り文字なしで連結したものです。
        ''' </summary>
        Public ReadOnly Property ErrorMessage() As String
            Get
                ' An empty separator through the default Item property, leaving "\n" markers
                ' untouched.
                Return Me("")
            End Get
        End Property

        ''' <summary>
        ''' すべてのエラーメッセージを指定した区切り文字で連結します。
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal separator As String) As String
            Get
                ' Messages "A" and "B" with separator ", " give "A, B", and no messages give an
                ' empty string.
                Return String.Join(separator, _errorMessageList)
            End Get
        End Property

        ''' <summary>
        ''' すべてのエラーメッセージを連結します。isNewLine=Trueの場合は "\n" を改行に、Falseの場合は取り除きます。
        ''' </summary>
        Public Function GetErrorMessage(ByVal separator As String, ByVal isNewLine As Boolean) As String
            ' Markers are replaced after joining, so a "\n" inside the separator is converted too:
            ' "A\nB" becomes A, CRLF, B when isNewLine is True and "AB" when it is False.
            Return Me(separator).Replace("\n", If(isNewLine, vbCrLf, ""))
        End Function

    End Class
End Namespace
