Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フレームワークのリストボックスコントロールの基底クラスです。
    ''' </summary>
    Public Class ListBoxExBase
        Inherits ListBox
    End Class
End Namespace
