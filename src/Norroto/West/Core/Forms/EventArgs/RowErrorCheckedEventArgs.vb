Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 行のエラーチェック後のイベント引数です。
    ''' </summary>
    Public Class RowErrorCheckedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Row and Grid are fixed by the constructor. ErrorMessage below starts as an empty list
        ''' for each instance, so handlers append to it rather than assign it.
        ''' </summary>
        Public ReadOnly Property Row As DataGridViewRow
        Public ReadOnly Property Grid As DataGridViewExBase
        Public ReadOnly Property ErrorMessage As List(Of String) = New List(Of String)

        Public Sub New(ByVal row As DataGridViewRow, ByVal grid As DataGridViewExBase)
            _row = row
            _grid = grid
        End Sub
    End Class
End Namespace
