Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' セルのエラーチェック後のイベント引数です。
    ''' </summary>
    Public Class CellErrorCheckedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Cell, Grid and IsUserInput are fixed at construction.
        ''' </summary>
        Public ReadOnly Property Cell As DataGridViewCell
        Public ReadOnly Property Grid As DataGridViewExBase
        Public ReadOnly Property IsUserInput As Boolean
        ''' <summary>
        ''' A new empty list for each instance. Handlers add messages to it, since the property has
        ''' no setter but the list itself can be changed.
        ''' </summary>
        Public ReadOnly Property ErrorMessage As List(Of String) = New List(Of String)

        Public Sub New(ByVal cell As DataGridViewCell, ByVal grid As DataGridViewExBase, ByVal isUserInput As Boolean)
            _cell = cell
            _grid = grid
            _isUserInput = isUserInput
        End Sub
    End Class
End Namespace
