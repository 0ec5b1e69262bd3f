Imports System.Drawing
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' 標準的な日時選択コントロール
''' DateTimePickerExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
<ToolboxBitmap(GetType(DateTimePicker))> _
Public Class DateTimePickerEx
    Inherits DateTimePickerExBase

End Class
End Namespace
