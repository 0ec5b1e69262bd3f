Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' クリア開始時のイベント引数です。Cancel=Trueでクリアを取り消します。
    ''' </summary>
    Public Class ControlClearingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

    End Class
End Namespace
