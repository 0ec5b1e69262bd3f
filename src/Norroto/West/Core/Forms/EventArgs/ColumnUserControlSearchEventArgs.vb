Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' グリッド列のユーザー独自検索のイベント引数です。Cancelは既定でTrueで、値を返す場合はSearchValueを設定しFalseにします。
    ''' </summary>
    Public Class ColumnUserControlSearchEventArgs
        Inherits UserControlSearchEventArgs

        Public ReadOnly Property Column As System.Windows.Forms.DataGridViewColumn
        ''' <summary>
        ''' Starts True, so a handler that does nothing leaves the search without a value.
        ''' </summary>
        Public Property Cancel As Boolean = True
        ''' <summary>
        ''' Stays Nothing until a handler assigns it.
        ''' </summary>
        Public Property SearchValue As Object

        Public Sub New(ByVal column As System.Windows.Forms.DataGridViewColumn)
            _column = column
        End Sub
    End Class
End Namespace
