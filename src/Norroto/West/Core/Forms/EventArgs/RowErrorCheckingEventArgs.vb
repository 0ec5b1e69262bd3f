Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 行のエラーチェック開始時のイベント引数です。
    ''' </summary>
    Public Class RowErrorCheckingEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' This class derives from EventArgs rather than CancelEventArgs, unlike the other Checking
        ''' arguments, so it has no Cancel flag; Row and Grid are set only by the constructor.
        ''' </summary>
        Public ReadOnly Property Row As DataGridViewRow
        Public ReadOnly Property Grid As DataGridViewExBase

        Public Sub New(ByVal row As DataGridViewRow, ByVal grid As DataGridViewExBase)
            _row = row
            _grid = grid
        End Sub
    End Class
End Namespace
