Imports Norroto.West.Core.Forms

Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' 入力コントロールのインターフェースです。
    ''' </summary>
    Public Interface IInputControl
        ''' <summary>
        ''' Carries a KeyPressEnterEventArgs. SharedControl.IsKeyPressEnterOnly is the shown test
        ''' for Enter without Ctrl or Alt.
        ''' </summary>
        Event KeyPressEnter(ByVal sender As Object, ByVal e As KeyPressEnterEventArgs)
        ''' <summary>
        ''' Read-only, so the setting object itself cannot be replaced through this interface.
        ''' </summary>
        ReadOnly Property ControlSetting() As InputControlSetting
    End Interface
End Namespace
