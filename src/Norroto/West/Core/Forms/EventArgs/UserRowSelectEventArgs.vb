Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 行選択時のイベント引数です。
    ''' </summary>
    Public Class UserRowSelectEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The row is set once through the constructor, and handlers cannot change it.
        ''' </summary>
        Public ReadOnly Property Row As DataGridViewRow

        Public Sub New(ByVal row As DataGridViewRow)
            _row = row
        End Sub
    End Class
End Namespace
