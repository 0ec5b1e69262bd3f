Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' ユーザー独自の検索を行うイベント引数です。
    ''' </summary>
    Public Class UserControlSearchEventArgs
        Inherits EventArgs

    End Class
End Namespace
