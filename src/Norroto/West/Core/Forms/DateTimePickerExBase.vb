Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フレームワークの日付選択コントロールの基底クラスです。
    ''' </summary>
    Public Class DateTimePickerExBase
        Inherits DateTimePicker
    End Class
End Namespace
