Imports Norroto.West.Core.Forms
Imports Norroto.West.Core.Errors

Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' エラーチェックを行うコントロールのインターフェースです。
    ''' </summary>
    Public Interface IInputError
        ''' <summary>
        ''' ErrorChecking takes ErrorCheckingEventArgs and ErrorChecked takes ErrorCheckedEventArgs,
        ''' so handlers of each get different data.
        ''' </summary>
        Event ErrorChecking(ByVal sender As Object, ByVal e As ErrorCheckingEventArgs)
        Event ErrorChecked(ByVal sender As Object, ByVal e As ErrorCheckedEventArgs)
        ReadOnly Property ErrorInfo() As InputErrorInfo
        ''' <summary>
        ''' Returns a Boolean. SharedControl.IsNeedControlAutoCheck is the shown helper that decides
        ''' from an InputErrorSetting whether an automatic check applies.
        ''' </summary>
        Function ErrorCheck() As Boolean
    End Interface
End Namespace
