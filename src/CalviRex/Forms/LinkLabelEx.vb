' Derives directly from the standard LinkLabel, not a library base class, and adds only SyoriInfo.
' SyoriInfo starts empty to match its DefaultValue, so the designer omits it unless it is set.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace CalviRex.Forms
''' <summary>
''' [LinkLabelExBase]だとなんだかなので・・・。
''' </summary>
Public Class LinkLabelEx
    Inherits LinkLabel

    <Browsable(True), DefaultValue(""), Description("処理の説明を設定します。メニュー下部にこの文字列が表示されます。"), _
        Category("Extend - 初期化")> _
    Public Property SyoriInfo() As String
        Get
            Return _syoriInfo
        End Get
        Set(ByVal value As String)
            _syoriInfo = value
        End Set
    End Property
    Private _syoriInfo As String = ""

End Class
End Namespace
