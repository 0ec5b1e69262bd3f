' Pairs a PanelExBase with a flag that marks whether the panel is a target of UserModified checks,
' as one expandable designer setting.
Imports System.ComponentModel

Namespace Norroto.West.Core.Forms

<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class InputAreaPanelsSetting

    ''' <summary>
    ''' No initializer, so the panel is Nothing until the designer or code assigns one.
    ''' </summary>
    Private _inputPanel As PanelExBase
    Private _isUserModifiedTarget As Boolean = False

    <System.ComponentModel.Category("Extend - その他")> _
    <System.ComponentModel.Description("入力エリアパネルを設定してください")>
    <System.ComponentModel.DefaultValue(GetType(PanelExBase), "Nothing")>
    <System.ComponentModel.Browsable(True)> _
    Public Property InputPanel() As PanelExBase
        Get
            Return Me._inputPanel
        End Get
        Set(ByVal value As PanelExBase)
            Me._inputPanel = value
        End Set
    End Property

    ''' <summary>
    ''' False is both the initial value and the DefaultValue, so a new setting leaves the panel
    ''' unmarked until the flag is set to True.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(False)>
    <System.ComponentModel.Description("UserModifiedの判定対象とする場合はTrueを設定してください")>
    Public Property IsUserModifiedTarget() As Boolean
        Get
            Return _isUserModifiedTarget
        End Get
        Set(ByVal value As Boolean)
            _isUserModifiedTarget = value
        End Set
    End Property


End Class

End Namespace
