Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' エラープロバイダへのエラー設定後のイベント引数です。
    ''' </summary>
    Public Class SetErroredEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' ErrorControl and ErrorText have no setters; the constructor fixes them to whatever the
        ''' raiser passed, and a Nothing text is kept as Nothing.
        ''' </summary>
        Public ReadOnly Property ErrorControl As Control
        Public ReadOnly Property ErrorText As String

        Public Sub New(ByVal errorControl As Control, ByVal errorText As String)
            _errorControl = errorControl
            _errorText = errorText
        End Sub
    End Class
End Namespace
