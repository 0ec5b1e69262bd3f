Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' グリッドの開始時エラーチェック後のイベント引数です。
    ''' </summary>
    Public Class GridBeginErrorCheckedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The list starts empty and cannot be replaced, so handlers can only add messages to it.
        ''' </summary>
        Public ReadOnly Property ErrorMessage As List(Of String) = New List(Of String)
    End Class
End Namespace
