' Holds three designer-editable settings for one item: a title, a property name on the source
' entity, and a display width. ExpandableObjectConverter lets a property grid show an instance as
' an expandable node with these values editable inline. Each field initializer equals its
' DefaultValue attribute (empty strings and width 100), so the designer writes nothing for an
' unchanged instance. No value is validated, so an empty name or a zero or negative width is
' stored as given.
Imports System.ComponentModel

Namespace CalviRex.Forms
''' <summary>
''' ViewWindowで項目検索に使用する検索データを管理するクラスです。
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class ViewWindowParamItems

    ''' <summary>
    ''' Extend - その他
    ''' 検索キーワード・表示項目の論理タイトルを取得または設定します
    ''' </summary>
    <Browsable(True), Description("検索キーワード・表示項目の論理タイトルを取得または設定します"), Category("Extend - その他"), _
     DefaultValue("")> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
    Private _text As String = ""

    ''' <summary>
    ''' Extend - その他
    ''' 検索ソースに指定されたエンティティのプロパティ名を取得または設定します
    ''' </summary>
    <Browsable(True), Description("検索ソースに指定されたエンティティのプロパティ名を取得または設定します"), Category("Extend - その他"), _
     DefaultValue("")> _
    Public Property DataPropertyName() As String
        Get
            Return _dataPropertyName
        End Get
        Set(ByVal value As String)
            _dataPropertyName = value
        End Set
    End Property
    Private _dataPropertyName As String = ""

    ''' <summary>
    ''' Extend - その他
    ''' 項目の表示幅を取得または設定します
    ''' </summary>
    <Browsable(True), Description("項目の表示幅を取得または設定します"), Category("Extend - その他"), _
        DefaultValue(100)> _
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property
    Private _width As Integer = 100

End Class
End Namespace
