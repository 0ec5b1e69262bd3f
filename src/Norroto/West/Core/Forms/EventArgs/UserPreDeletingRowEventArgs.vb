Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 行削除の確認前のイベント引数です。
    ''' </summary>
    Public Class UserPreDeletingRowEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        ''' <summary>
        ''' Row is fixed at construction; the inherited Cancel flag starts False and can be set by
        ''' handlers.
        ''' </summary>
        Public ReadOnly Property Row As DataGridViewRow

        Public Sub New(ByVal row As DataGridViewRow)
            _row = row
        End Sub
    End Class
End Namespace
