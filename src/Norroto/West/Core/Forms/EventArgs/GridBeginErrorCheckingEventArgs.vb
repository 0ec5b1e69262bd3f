Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' グリッドのエラーチェック開始時のイベント引数です。
    ''' </summary>
    Public Class GridBeginErrorCheckingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

    End Class
End Namespace
