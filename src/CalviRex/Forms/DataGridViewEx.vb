' Each new grid sets the base class's MyDefaultCellStyleReadOnly background to Gainsboro during
' construction.
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' DataGridViewExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class DataGridViewEx
    Inherits DataGridViewExBase

    Public Sub New()
        MyDefaultCellStyleReadOnly.BackColor = Color.Gainsboro
    End Sub

End Class
End Namespace
