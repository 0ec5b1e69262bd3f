Imports System.Windows.Forms

Namespace CalviRex.Forms
''' <summary>
''' ToolStripDataGridViewExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class ToolStripDataGridViewEx
    Inherits Norroto.West.Core.ToolStripDataGridViewExBase

End Class
End Namespace
