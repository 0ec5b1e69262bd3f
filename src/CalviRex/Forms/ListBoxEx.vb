Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' ListBoxExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class ListBoxEx
    Inherits ListBoxExBase

End Class
End Namespace
