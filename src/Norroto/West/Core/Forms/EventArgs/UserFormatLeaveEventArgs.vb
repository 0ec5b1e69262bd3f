Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' ユーザーフォーマット(フォーカス喪失時)のイベント引数です。
    ''' </summary>
    Public Class UserFormatLeaveEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Writable, so a handler can replace the text passed to the constructor with a formatted
        ''' version.
        ''' </summary>
        Public Property TextValue As String

        Public Sub New(ByVal textValue As String)
            _textValue = textValue
        End Sub
    End Class
End Namespace
