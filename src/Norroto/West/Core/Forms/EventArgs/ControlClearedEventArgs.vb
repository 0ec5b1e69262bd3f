Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' クリア後のイベント引数です。
    ''' </summary>
    Public Class ControlClearedEventArgs
        Inherits EventArgs

    End Class
End Namespace
