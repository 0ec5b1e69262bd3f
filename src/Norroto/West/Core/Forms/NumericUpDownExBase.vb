Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フレームワークの数値入力コントロールの基底クラスです。
    ''' </summary>
    Public Class NumericUpDownExBase
        Inherits NumericUpDown
    End Class
End Namespace
