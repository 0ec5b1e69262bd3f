Imports System.Windows.Forms
Imports Norroto.West.Core.Forms


Namespace CalviRex.Forms
''' <summary>
''' PictureBoxExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class PictureBoxEx
    Inherits PictureBoxExBase

End Class
End Namespace
