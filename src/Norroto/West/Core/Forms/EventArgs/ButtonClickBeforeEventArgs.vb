Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' ボタンのクリック処理前のイベント引数です。待ち画面の設定を変更できます。
    ''' </summary>
    Public Class ButtonClickBeforeEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        ''' <summary>
        ''' Handlers may change the setting's properties, though the reference is fixed at
        ''' construction; the inherited Cancel starts as False.
        ''' </summary>
        Public ReadOnly Property WaitWinSetting As WaitWindowSetting

        Public Sub New(ByVal waitWinSetting As WaitWindowSetting)
            _waitWinSetting = waitWinSetting
        End Sub
    End Class
End Namespace
