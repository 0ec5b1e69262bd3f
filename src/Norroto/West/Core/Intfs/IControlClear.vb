Imports Norroto.West.Core.Forms

Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' クリア処理を行うコントロールのインターフェースです。
    ''' </summary>
    Public Interface IControlClear
        ''' <summary>
        ''' ControlClearing uses CancelEventArgs and ControlCleared uses plain EventArgs, so they
        ''' pair a cancellable before-event with an after-event around ControlClear.
        ''' </summary>
        Event ControlClearing(ByVal sender As Object, ByVal e As ControlClearingEventArgs)
        Event ControlCleared(ByVal sender As Object, ByVal e As ControlClearedEventArgs)
        Property IsControlClear() As Boolean
        Sub ControlClear()
    End Interface
End Namespace
