' Groups two per-control input settings for the designer: whether the Enter key moves on to the
' next control, and the item's logical name for use in messages such as error display.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Norroto.West.Core.Forms

<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class InputControlSetting
    ''' <summary>
    ''' Enter-key movement starts on, matching DefaultValue(True), so the designer writes the flag
    ''' only when it is turned off.
    ''' </summary>
    Private _isMoveEnterKey As Boolean = True
    ''' <summary>
    ''' An empty name is the unset state and equals the DefaultValue.
    ''' </summary>
    Private _viewItemName As String = ""

    <System.ComponentModel.DefaultValue(True)>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Extend - 動作")> _
    <System.ComponentModel.Description("Enterキーで次のコントロールに移動する場合はTrueを設定してください。")> _
    Public Property IsMoveEnterKey() As Boolean
        Get
            Return _isMoveEnterKey
        End Get
        Set(ByVal value As Boolean)
            _isMoveEnterKey = value
        End Set
    End Property
    ''' <summary>
    ''' エラー表示などで使用される項目の論理名を取得または設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Category("Extend - 表示")> _
    <System.ComponentModel.Description("エラー表示などで使用される項目の論理名を設定します")> _
    Public Property ViewItemName() As String
        Get
            Return _viewItemName
        End Get
        Set(ByVal value As String)
            _viewItemName = value
        End Set
    End Property

End Class

End Namespace
