' Describes a simple search window for designers and callers. EasySearchWindowCallParams carries
' the list of search item definitions. Each EasySearchWindowParamItems names a source property and
' gives its caption, width and IME mode, and says whether it serves as a keyword, a listed column
' or both. EasySearchWindowParams extends this with the bind mode, the data source, the member to
' return, and result slots hidden from the property grid: a cancel flag, the selected value and
' the selected bound item. Clone produces a copy of all these settings with a separate item list.
Imports System.ComponentModel

Namespace Norroto.West.Core.Forms

<TypeConverter(GetType(ExpandableObjectConverter))>
Public Class EasySearchWindowCallParams
    ''' <summary>
    ''' Protected so the derived Clone can swap in a new list. The field starts as an empty list,
    ''' but SetSearchItems can replace it with any reference, including Nothing, so readers of
    ''' SearchItems should allow for both.
    ''' </summary>
    Protected _searchItems As New Generic.List(Of EasySearchWindowParamItems)
    Private _defaultResultMember As String = ""

    ''' <summary>
    ''' 検索キーワード・結果一覧として表示する項目のリストを取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Extend - その他")> _
    <System.ComponentModel.Description("検索キーワード・結果表示項目を設定してください")> _
    Public ReadOnly Property SearchItems() As Generic.List(Of EasySearchWindowParamItems)
        Get
            ' Content visibility makes the designer write code that adds items to this existing
            ' list instead of assigning a new one, which is why the property can stay ReadOnly.
            Return Me._searchItems
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the grid, so only code sets it. It is a separate value from ResultMember in the
    ''' derived class, and nothing here copies one into the other.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Category("Extend - その他")> _
    <System.ComponentModel.Description("自動設定で初期値として使用する検索結果として返されるメンバ名を設定してください")> _
    <System.ComponentModel.DefaultValue("")> _
    Public Property DefaultResultMember() As String
        Get
            Return _defaultResultMember
        End Get
        Set(ByVal value As String)
            _defaultResultMember = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the caller's list reference itself rather than a copy, so later changes the caller
    ''' makes to that list show through SearchItems; passing Nothing leaves SearchItems returning
    ''' Nothing.
    ''' </summary>
    Public Sub SetSearchItems(ByVal value As Generic.List(Of EasySearchWindowParamItems))
        Me._searchItems = value
    End Sub


#Region "Enum定義"
#End Region

#Region "Function/Sub"
#End Region
    End Class

''' <summary>
''' One entry of the search list. IsKeyWordMember and IsDisplayMember both start True, so a new item
''' counts as both a keyword and a result column until one flag is cleared. DataPropertyName links
''' the item to the source data and starts empty.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class EasySearchWindowParamItems
          
#Region "Enum定義"
#End Region

#Region "Private Field"
    ''' <summary>
    ''' 検索キーワードコントロールのIMEモード
    ''' </summary>
    ''' <remarks></remarks>
    Private _imeMode As System.Windows.Forms.ImeMode = ImeMode.NoControl
    ''' <summary>
    ''' 論理名 
    ''' </summary>
    ''' <remarks></remarks>
    Private _text As String = ""
    ''' <summary>
    ''' キーワードメンバーか
    ''' </summary>
    ''' <remarks></remarks>
    Private _isKeyWordMember As Boolean = True
    ''' <summary>
    ''' 表示項目として表示するも表すフラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private _isDisplayMember As Boolean = True
    Private _dataPropertyName As String = ""
    ''' <summary>
    ''' The width of 100 is repeated in DefaultValue(100) on Width; keep the two equal so the
    ''' designer leaves out only true defaults.
    ''' </summary>
    Private _width As Integer = 100
#End Region

#Region "Property"

    ''' <summary>
    ''' 検索キーワードコントロールのIMEモードを取得します
    ''' </summary>
    ''' <value>System.Windows.Forms.ImeMode</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(GetType(ImeMode), "NoControl")>
    <System.ComponentModel.Category("Extend - その他")> _
    <System.ComponentModel.Description("検索キーワード入力コントロールのIME(Input Method Editor)モードを取得または設定します")> _
    Public Property ImeMode() As ImeMode
        Get
            ' NoControl here matches the DefaultValue attribute's string, which the enum converter
            ' turns into ImeMode.NoControl when the designer compares values.
            Return _imeMode
        End Get
        Set(ByVal value As ImeMode)
            _imeMode = value
        End Set
    End Property

    ''' <summary>
    ''' 項目の見出しテキストを取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Extend - その他")> _
    <System.ComponentModel.Description("検索キーワード・表示項目の論理タイトルを取得または設定します")> _
    <System.ComponentModel.DefaultValue("")> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
   
    ''' <summary>
    ''' キーワードメンバーか
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Extend - その他")> _
    <System.ComponentModel.Description("項目をキーワードとして使用する場合はTrueを設定します")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True)>
    Public Property IsKeyWordMember() As Boolean
        Get
            Return _isKeyWordMember
        End Get
        Set(ByVal Value As Boolean)
            _isKeyWordMember = Value
        End Set
    End Property

    ''' <summary>
    ''' 表示項目
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Extend - その他")> _
    <System.ComponentModel.Description("項目を検索結果の一覧に表示する場合はTrueを設定します")> _
    Public Property IsDisplayMember() As Boolean
        Get
            Return _isDisplayMember
        End Get
        Set(ByVal Value As Boolean)
            _isDisplayMember = Value
        End Set
    End Property

    ''' <summary>
    ''' データソースに指定されたテーブル・エンティティのプロパティ名を取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("検索ソースに指定されたエンティティのプロパティ名を取得または設定します")>
    <System.ComponentModel.Category("Extend - その他")> _
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property DataPropertyName() As String
        Get
            ' Held as plain text. Nothing here checks that the name exists on the data source, so
            ' any string passes through unchanged.
            Return _dataPropertyName
        End Get
        Set(ByVal value As String)
            _dataPropertyName = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(100)>
    <System.ComponentModel.Description("項目の表示幅を取得または設定します")>
    <System.ComponentModel.Category("Extend - その他")>
    <System.ComponentModel.Browsable(True)> _
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property

#End Region

#Region "Function/Sub"

#End Region

End Class

''' <summary>
''' Adds bind mode, data source, result member and result state to the call parameters, inheriting
''' SearchItems and DefaultResultMember unchanged.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class EasySearchWindowParams
    Inherits EasySearchWindowCallParams

#Region "Enum定義"

    ''' <summary>
    ''' SearchItemsのバインド方法を指定するためのenum
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SearchBindModeList
        ''' <summary>
        ''' DataSource is the zero value, so a field never assigned and the declared initial value
        ''' both mean DataSource.
        ''' </summary>
        DataSource = 0
        Manual = 1
    End Enum

#End Region

#Region "Private Field"
    ''' <summary>
    ''' 検索データのバインド方法を表すenum
    ''' </summary>
    ''' <remarks></remarks>
    Private _searchBindMode As SearchBindModeList = SearchBindModeList.DataSource

    ''' <summary>
    ''' 簡易検索で使用するデータソース
    ''' </summary>
    ''' <remarks></remarks>
    Private _searchDataSource As Object = Nothing

    ''' <summary>
    ''' コンボから返されるメンバー変数
    ''' </summary>
    ''' <remarks></remarks>
    Private _resultMember As String = ""

    ''' <summary>
    ''' 検索中止フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private _isSearchCancel As Boolean = False

    ''' <summary>
    ''' 選択された値
    ''' </summary>
    ''' <remarks></remarks>
    Private _resultSelectValue As Object = Nothing

    ''' <summary>
    ''' 選択されたバインドオブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private _resultSelectDataBoundItem As Object = Nothing

#End Region

#Region "Property"
    ''' <summary>
    ''' 検索データのバインド方法を取得・設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Extend - その他")>
    <System.ComponentModel.Description("検索画面で使用するバインドモードを設定してください")> _
    <System.ComponentModel.DefaultValue(GetType(SearchBindModeList), "DataSource")> _
    Public Property SearchBindMode() As SearchBindModeList
        Get
            Return Me._searchBindMode
        End Get
        Set(ByVal value As SearchBindModeList)
            Me._searchBindMode = value
        End Set
    End Property

    ''' <summary>
    ''' 簡易検索データソースを取得・設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("簡易検索画面で使用するデータソースを設定してください")>
    <System.ComponentModel.Category("Extend - その他")>
    <System.ComponentModel.DefaultValue(GetType([Object]), "Nothing")>
    <System.ComponentModel.Browsable(True)> _
    Public Property SearchDataSource() As Object
        Get
            ' Typed as Object, so any value can be assigned; nothing here checks that it is a
            ' list, a table or Nothing.
            Return Me._searchDataSource
        End Get
        Set(ByVal Value As Object)
            Me._searchDataSource = Value
        End Set
    End Property

    ''' <summary>
    ''' コンボから返されるメンバー変数を取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Extend - その他")>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("検索結果として返されるメンバ名を設定してください。また、自動で設定が読込まれる場合でもここに値を設定することでこの内容に上書きできます。")> _
    <System.ComponentModel.DefaultValue("")> _
    Public Property ResultMember() As String
        Get
            ' An empty string is both the initial value and the DefaultValue, so a member left
            ' unset is not written out by the designer.
            Return Me._resultMember
        End Get
        Set(ByVal value As String)
            Me._resultMember = value
        End Set
    End Property

    ''' <summary>
    ''' 検索中止フラグを取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property IsSearchCancel() As Boolean
        Get
            ' Browsable(False) keeps this flag and the two result properties below out of the
            ' grid, so only code reads and writes them.
            Return Me._isSearchCancel
        End Get
        Set(ByVal value As Boolean)
            Me._isSearchCancel = value
        End Set
    End Property


    ''' <summary>
    ''' 検索結果として選択された値を参照します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(GetType(Object), "Nothing")> _
    Public Property ResultSelectValue() As Object
        Get
            ' Nothing until code assigns a value.
            Return Me._resultSelectValue
        End Get
        Set(ByVal value As Object)
            Me._resultSelectValue = value
        End Set
    End Property

    ''' <summary>
    ''' 検索結果として選択されたデータ行を参照します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(GetType(Object), "Nothing")> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ResultSelectDataBoundItem() As Object
        Get
            Return Me._resultSelectDataBoundItem
        End Get
        Set(ByVal value As Object)
            Me._resultSelectDataBoundItem = value
        End Set
    End Property

#End Region

#Region "Function/Sub"
    ''' <summary>
    ''' Returns a copy with its own list of search items, so a cloned column's settings and results
    ''' stay apart from the original's.
    ''' </summary>
    Public Function Clone() As EasySearchWindowParams
        ' MemberwiseClone copies every field as it stands. The copy therefore shares
        ' SearchDataSource and the two result objects by reference, and starts with the same
        ' IsSearchCancel, bind mode and member names as the original.
        Dim dst As EasySearchWindowParams = CType(Me.MemberwiseClone(), EasySearchWindowParams)
        ' New List(Of T)(source) copies the references into a fresh list. Adding or removing items
        ' in the copy leaves the original's list alone, but both lists point at the same
        ' EasySearchWindowParamItems objects, so editing an item's properties shows in both. A
        ' Nothing list stays Nothing in the copy.
        If Me._searchItems IsNot Nothing Then dst._searchItems = New Generic.List(Of EasySearchWindowParamItems)(Me._searchItems)
        Return dst
    End Function
#End Region


End Class

End Namespace
