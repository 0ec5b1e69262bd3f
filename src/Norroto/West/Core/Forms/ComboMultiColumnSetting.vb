' Holds two designer-editable values for a combo column: the name of the data source property to
' show and the width to show it at. The ExpandableObjectConverter lets a property grid open an
' instance in place, so both values are edited beneath the owning property.
Namespace Norroto.West.Core.Forms

<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class ComboMultiColumnSetting
    ''' <summary>
    ''' Each initial value equals the DefaultValue attribute on its property, so the designer writes
    ''' a value only when it differs; change the two together.
    ''' </summary>
    Private _displayMember As String = ""
    Private _displayWidth As Integer = 0

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Extend - 表示")> _
    <System.ComponentModel.Description("コンボに表示されるデータソースのプロパティを設定してください")> _
    <System.ComponentModel.DefaultValue("")> _
    Public Property DisplayMember() As String
        Get
            Return _displayMember
        End Get
        Set(ByVal value As String)
            _displayMember = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Extend - 表示")> _
    <System.ComponentModel.Description("コンボに表示される内容の幅を設定してください")> _
    <System.ComponentModel.DefaultValue(0)> _
    Public Property DisplayWidth() As Integer
        Get
            Return _displayWidth
        End Get
        Set(ByVal value As Integer)
            _displayWidth = value
        End Set
    End Property
End Class


End Namespace
