Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' グリッドの終了時エラーチェック開始時のイベント引数です。
    ''' </summary>
    Public Class GridEndErrorCheckingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

    End Class
End Namespace
