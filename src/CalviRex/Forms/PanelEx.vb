Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' PanelExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class PanelEx
    Inherits PanelExBase

End Class
End Namespace
