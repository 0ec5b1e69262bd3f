Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' エラーチェック後のイベント引数です。追加するエラーメッセージを受け取ります。
    ''' </summary>
    Public Class ErrorCheckedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The list is created empty for each instance and the property has no setter, so handlers
        ''' append messages instead of replacing the list.
        ''' </summary>
        Public ReadOnly Property ErrorMessage As List(Of String) = New List(Of String)
    End Class
End Namespace
