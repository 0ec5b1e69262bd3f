Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' ユーザーフォーマット(Text取得時)のイベント引数です。
    ''' </summary>
    Public Class UserFormatGetTextEventArgs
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
