Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フレームワークの日付入力コントロールの基底クラスです。フォームのロード時にMyInitが呼ばれます。
    ''' </summary>
    Public Class DateControlExBase
        Inherits DateTimePickerExBase

        ''' <summary>
        ''' 値を本日の日付で初期化します。
        ''' </summary>
        Public Overridable Sub MyInit()
            ' Date.Today is the local date at midnight, so any time part the picker shows becomes
            ' 00:00:00.
            Me.Value = Date.Today
        End Sub
    End Class
End Namespace
