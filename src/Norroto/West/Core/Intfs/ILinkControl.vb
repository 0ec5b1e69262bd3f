Imports Norroto.West.Core.Forms

Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' Enabled/Visibleの変化を連携先コントロールへ伝えるコントロールのインターフェースです。
    ''' </summary>
    Public Interface ILinkControl
        Event EnabledAnyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Event VisibleAnyChanged(ByVal sender As Object, ByVal e As EventArgs)
        ''' <summary>
        ''' This list is what SharedControl.LinkEnabledExcute and LinkEnabledVisible walk to copy
        ''' the control's Enabled or Visible state onto each linked control.
        ''' </summary>
        ReadOnly Property LinkControl() As List(Of LinkControlSetteing)
        ''' <summary>
        ''' These are public, unlike the usual protected On* methods, so code outside the control
        ''' can call them.
        ''' </summary>
        Sub OnEnabledAnyChanged(ByVal e As EventArgs)
        Sub OnVisibleAnyChanged(ByVal e As EventArgs)
    End Interface
End Namespace
