Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' ユーザーフォーマット(Text設定時)のイベント引数です。
    ''' </summary>
    Public Class UserFormatSetTextEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' TextValue can be changed by handlers, while IsFocusedEdit below is fixed at construction
        ''' and only reports the flag the raiser passed.
        ''' </summary>
        Public Property TextValue As String
        Public ReadOnly Property IsFocusedEdit As Boolean

        Public Sub New(ByVal textValue As String, ByVal isFocusedEdit As Boolean)
            _textValue = textValue
            _isFocusedEdit = isFocusedEdit
        End Sub
    End Class
End Namespace
