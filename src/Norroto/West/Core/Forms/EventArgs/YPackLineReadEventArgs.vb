Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' マスタパックの読み込み中に発生するイベントの引数です。
    ''' </summary>
    Public Class YPackLineReadEventArgs
        Inherits EventArgs

        ''' <summary>読み込み中の行番号(1から)です。</summary>
        Public Property Row As Integer
    End Class
End Namespace
