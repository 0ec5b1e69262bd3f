Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フレームワークのラジオボタンコントロールの基底クラスです。
    ''' </summary>
    Public Class RadioButtonExBase
        Inherits RadioButton
    End Class
End Namespace
