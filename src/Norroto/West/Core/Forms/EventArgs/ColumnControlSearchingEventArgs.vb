Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' グリッド列の検索開始前のイベント引数です。
    ''' </summary>
    Public Class ColumnControlSearchingEventArgs
        Inherits ControlSearchingEventArgs

        Public ReadOnly Property Column As System.Windows.Forms.DataGridViewColumn

        Public Sub New(ByVal column As System.Windows.Forms.DataGridViewColumn)
            ' The base class is built with its parameterless constructor, and only the column is
            ' kept here.
            _column = column
        End Sub
    End Class
End Namespace
