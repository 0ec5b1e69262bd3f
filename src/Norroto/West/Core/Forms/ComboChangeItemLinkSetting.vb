Imports System.ComponentModel

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' コンボボックスの選択が変わった時に、選択項目の内容を書き込む連携先の設定です。
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ComboChangeItemLinkSetting

        ''' <summary>
        ''' Nested enum, so outside this class it is named
        ''' ComboChangeItemLinkSetting.LinkActionList. Members run from 0 to 6 in order, and
        ''' DisplayMemberToText (0) is the property default.
        ''' </summary>
        Public Enum LinkActionList
            DisplayMemberToText
            ValueMemberToText
            MColumn1DisplayMemberToText
            MColumn2DisplayMemberToText
            MColumn3DisplayMemberToText
            MColumn4DisplayMemberToText
            ''' <summary>
            ''' The DefaultValue attribute names its member by string, e.g. "DisplayMemberToText",
            ''' which the designer converts back to the enum value.
            ''' </summary>
            DataSourceItemToText
        End Enum

        ''' <summary>書き込む内容です。</summary>
        <DefaultValue(GetType(LinkActionList), "DisplayMemberToText")> _
        Public Property LinkAction() As LinkActionList = LinkActionList.DisplayMemberToText

        ''' <summary>書き込み先のコントロールです。</summary>
        <DefaultValue(GetType(Control), "Nothing")> _
        Public Property LinkControl() As Control = Nothing

        ''' <summary>未選択の時に書き込む文字列です。</summary>
        <DefaultValue("")> _
        Public Property NullValue() As String = ""

        ''' <summary>DataSourceItemToTextで書き込む、選択項目のプロパティ名です。</summary>
        <DefaultValue("")> _
        Public Property LinkPropertyName() As String = ""

    End Class
End Namespace
