Imports Norroto.West.Core.Errors

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' エラーを設定した時にSetErroredイベントを発生させるエラープロバイダです。
    ''' </summary>
    Public Class ErrorProviderExBase
        Inherits ErrorProvider

        ''' <summary>
        ''' SetErrorでエラーが設定(空文字の場合は解除)された後に発生します。
        ''' </summary>
        Public Event SetErrored(ByVal sender As Object, ByVal e As SetErroredEventArgs)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Shadows, not Overrides, so a call made through an ErrorProvider reference runs the base
        ''' SetError, without the "\n" conversion and without the event.
        ''' </summary>
        Public Shadows Sub SetError(ByVal control As Control, ByVal value As String)
            ' The messages mark their line breaks with "\n".
            value = If(value, "").Replace("\n", vbCrLf)
            ' Nothing becomes an empty string, which clears the error; "A\nB" displays on two
            ' lines.
            MyBase.SetError(control, value)
            ' Handlers receive the converted text, not the value as passed in.
            RaiseEvent SetErrored(Me, New SetErroredEventArgs(control, value))
        End Sub

        ''' <summary>
        ''' コントロール独自の設定を指定してエラーを設定します。
        ''' </summary>
        Public Shadows Sub SetError(ByVal control As Control, ByVal value As String, ByVal setting As InputErrorProviderSetting)
            SetError(control, value)
        End Sub

    End Class
End Namespace
