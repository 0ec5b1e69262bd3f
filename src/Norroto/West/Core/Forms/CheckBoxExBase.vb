Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フレームワークのチェックボックスコントロールの基底クラスです。
    ''' </summary>
    Public Class CheckBoxExBase
        Inherits CheckBox
    End Class
End Namespace
