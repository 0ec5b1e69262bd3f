Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' エラーチェック開始時のイベント引数です。Cancel=Trueでチェックを合格とします。
    ''' </summary>
    Public Class ErrorCheckingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

    End Class
End Namespace
