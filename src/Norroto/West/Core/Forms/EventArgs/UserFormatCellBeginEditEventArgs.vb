Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' ユーザーフォーマット(セル編集開始時)のイベント引数です。
    ''' </summary>
    Public Class UserFormatCellBeginEditEventArgs
        Inherits EventArgs

        Public ReadOnly Property Cell As DataGridViewCell
        ''' <summary>
        ''' Unlike Cell, CellValue is writable, so a handler can replace the string given to the
        ''' constructor, and the raiser can read the new value afterward.
        ''' </summary>
        Public Property CellValue As String

        Public Sub New(ByVal cell As DataGridViewCell, ByVal cellValue As String)
            _cell = cell
            _cellValue = cellValue
        End Sub
    End Class
End Namespace
