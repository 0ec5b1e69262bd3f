Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' セルのエラーチェック開始時のイベント引数です。
    ''' </summary>
    Public Class CellErrorCheckingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        ''' <summary>
        ''' Cell, Grid and IsUserInput are fixed at construction, and the inherited Cancel,
        ''' initially False, is the only value a handler can set.
        ''' </summary>
        Public ReadOnly Property Cell As DataGridViewCell
        Public ReadOnly Property Grid As DataGridViewExBase
        Public ReadOnly Property IsUserInput As Boolean

        Public Sub New(ByVal cell As DataGridViewCell, ByVal grid As DataGridViewExBase, ByVal isUserInput As Boolean)
            _cell = cell
            _grid = grid
            _isUserInput = isUserInput
        End Sub
    End Class
End Namespace
