Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' MessageBoxExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class MyMsgBox
    Inherits MessageBoxExBase

End Class
End Namespace
