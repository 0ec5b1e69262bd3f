Imports System.ComponentModel

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 入力エリアごとのボタンの有効、表示、表示文字の設定です。
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ButtonInputAreaSetting

        ''' <summary>
        ''' 対象の入力エリアのパネルです。
        ''' </summary>
        <DefaultValue(GetType(PanelExBase), "Nothing")> _
        Public Property InputAreaPanel() As PanelExBase = Nothing

        ''' <summary>
        ''' 入力エリアが有効になった時のEnabledです。
        ''' </summary>
        <DefaultValue(True)> _
        Public Property SetEnabled() As Boolean = True

        ''' <summary>
        ''' 入力エリアが有効になった時のVisibleです。
        ''' </summary>
        <DefaultValue(True)> _
        Public Property SetVisible() As Boolean = True

        ''' <summary>
        ''' 入力エリアが有効になった時にTextをSetTextへ変える場合はTrueです。
        ''' </summary>
        <DefaultValue(False)> _
        Public Property IsTextChange() As Boolean

        ''' <summary>
        ''' IsTextChange=Trueの場合に設定するTextです。
        ''' </summary>
        <DefaultValue("")> _
        Public Property SetText() As String = ""

        ''' <summary>
        ''' The text shown beside this expandable property in the grid is the panel's Name, or an
        ''' empty string when no panel is set.
        ''' </summary>
        Public Overrides Function ToString() As String
            If InputAreaPanel Is Nothing Then Return ""
            ' Each DefaultValue attribute matches its initializer, so the designer writes out only
            ' the settings a form changes.
            Return InputAreaPanel.Name
        End Function
    End Class
End Namespace
