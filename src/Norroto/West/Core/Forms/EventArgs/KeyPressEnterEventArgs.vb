Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' Enterキー押下時のイベント引数です。MoveCancel=Trueでフォーカス移動を取り消します。
    ''' </summary>
    Public Class KeyPressEnterEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Defaults to False, so focus moves unless a handler sets this to True.
        ''' </summary>
        Public Property MoveCancel As Boolean
    End Class
End Namespace
