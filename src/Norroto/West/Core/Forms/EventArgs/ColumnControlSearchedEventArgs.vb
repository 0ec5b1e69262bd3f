Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' グリッド列の検索終了時のイベント引数です。
    ''' </summary>
    Public Class ColumnControlSearchedEventArgs
        Inherits ControlSearchedEventArgs

        Public ReadOnly Property Column As System.Windows.Forms.DataGridViewColumn

        Public Sub New(ByVal column As System.Windows.Forms.DataGridViewColumn, ByVal easySearchParams As EasySearchWindowParams)
            ' The search parameters go to the base class, and only the column is kept here.
            MyBase.New(easySearchParams)
            _column = column
        End Sub
    End Class
End Namespace
