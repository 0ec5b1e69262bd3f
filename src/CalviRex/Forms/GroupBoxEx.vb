Imports System.Drawing
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' GroupBoxExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
<ToolboxBitmap(GetType(GroupBox))> _
Public Class GroupBoxEx
    Inherits GroupBoxExBase

End Class
End Namespace
