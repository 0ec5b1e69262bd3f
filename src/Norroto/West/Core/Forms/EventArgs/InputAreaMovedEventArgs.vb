Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 入力エリア移動後のイベント引数です。
    ''' </summary>
    Public Class InputAreaMovedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Read-only; it is set once by the constructor through the backing field _inputAreaPanel,
        ''' so handlers see the panel the raiser passed.
        ''' </summary>
        Public ReadOnly Property InputAreaPanel As PanelExBase

        Public Sub New(ByVal inputAreaPanel As PanelExBase)
            _inputAreaPanel = inputAreaPanel
        End Sub
    End Class
End Namespace
