Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' セルの入力エラー時のイベント引数です。
    ''' </summary>
    Public Class CellUserEditErrorEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set once in the constructor; the event carries no other data.
        ''' </summary>
        Public ReadOnly Property Cell As DataGridViewCell

        Public Sub New(ByVal cell As DataGridViewCell)
            _cell = cell
        End Sub
    End Class
End Namespace
