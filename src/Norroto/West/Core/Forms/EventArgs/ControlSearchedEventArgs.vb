Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 検索終了時のイベント引数です。
    ''' </summary>
    Public Class ControlSearchedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Read-only; the constructor writes the auto-property's backing field _easySearchParams
        ''' directly, so the value cannot change after the event is raised.
        ''' </summary>
        Public ReadOnly Property EasySearchParams As EasySearchWindowParams

        Public Sub New(ByVal easySearchParams As EasySearchWindowParams)
            _easySearchParams = easySearchParams
        End Sub
    End Class
End Namespace
