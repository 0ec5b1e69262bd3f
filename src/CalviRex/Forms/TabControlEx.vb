Imports System.Windows.Forms

Namespace CalviRex.Forms
''' <summary>
''' TabControlEx
''' TabControlにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class TabControlEx
    Inherits TabControl

End Class
End Namespace
