Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' キーボードの状態を取得する共通処理です。
    ''' </summary>
    Public Class SharedKeyboard

        ''' <summary>
        ''' Shiftキーが押されている場合はTrueです。
        ''' </summary>
        Public Shared Function ShiftKeyDown() As Boolean
            ' The mask tests only the Shift bit, so this is True even when Ctrl or Alt is held
            ' with it.
            Return (Control.ModifierKeys And Keys.Shift) = Keys.Shift
        End Function

    End Class
End Namespace
