' Button subclass that adds one designer-visible string, SyoriInfo. Its backing field starts as an
' empty string to match its DefaultValue, so the designer serializes it only after it has been
' changed.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms

''' <summary>
''' 標準ボタン
''' ButtonExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除しても構いません。
''' </summary>
Public Class ButtonEx
    Inherits ButtonExBase

    <Browsable(True), DefaultValue(""), Description("処理の説明を設定します。メニュー下部にこの文字列が表示されます。"), _
     Category("Extend - 初期化")> _
    Public Property SyoriInfo() As String
        Get
            Return _syoriInfo
        End Get
        Set(ByVal value As String)
            _syoriInfo = value
        End Set
    End Property
    Private _syoriInfo As String = ""

End Class
End Namespace
