Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 待ち画面を表示したスレッドで実行する処理のイベント引数です。
    ''' </summary>
    Public Class ClickForWaitThreadRunEventArgs
        Inherits EventArgs

    End Class
End Namespace
