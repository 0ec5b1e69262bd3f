Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' CheckedListBoxExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class CheckedListBoxEx
    Inherits CheckedListBoxExBase

End Class
End Namespace
