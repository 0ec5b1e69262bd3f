' Holds import settings as a designer component: the defined fields, error messages, whether
' automatic field checks run, whether the field's logical name is added to error text, the titles
' used for row-level and whole-table errors, and how field values are trimmed. Each setting is a
' plain backing field behind a property. The defaults are set by the field initializers and
' repeated in DefaultValue attributes, which lets the designer skip unchanged values when it
' serializes.
Imports System.ComponentModel
Imports Norroto.West.Core.Errors

Namespace Norroto.West.Core.Forms
  ''' <summary>取込設定情報</summary>
  <ToolboxBitmap(GetType(UserControl))> _
  Public Class ImportDataSetting
    Inherits Component

    ''' <summary>
    ''' Each initializer here must match the DefaultValue attribute on its property. The designer
    ''' compares against that attribute to decide whether to serialize a value, so changing only one
    ''' side makes it write or omit values wrongly.
    ''' </summary>
    Private _isAutoFieldsCheck As Boolean = True
    Private _isAppendErrorFiledName As Boolean = False
    ''' <summary>
    ''' Exposed read-only with Content serialization, so designer code fills this list in place
    ''' instead of replacing it. The same applies to _errorMsg.
    ''' </summary>
    Private _fields As New List(Of ImportDataField)
    Private _errorMsg As New InputErrorMessageImport
    Private _rowErrorTitle As String = "行エラー"
    Private _tableErrorTitle As String = "全体エラー"
    Private _fieldsTrim As FieldTrimType = FieldTrimType.AllTrimEndEntity

#Region "Initialize"

    ''' <summary>コンストラクタ</summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>コンストラクタ</summary>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
      Me.New()

      ' Adding itself to the container means disposing the container, such as a form's components,
      ' also disposes this instance. A Nothing container fails here with a NullReferenceException.
      container.Add(Me)
    End Sub

    ''' <summary>
    ''' コンポーネントの後処理をします。
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' The Try block is empty, so only the base disposal runs and this class releases nothing of
      ' its own.
      Try
      Finally
        MyBase.Dispose(disposing)
      End Try
    End Sub

#End Region

    <Browsable(True)> _
     <DefaultValue(True)> _
     <Category("その他"), _
     Description("自動項目チェックを実行する場合はTrueを設定します。")> _
    Public Property IsAutoFieldsCheck() As Boolean
      Get
        Return _isAutoFieldsCheck
      End Get
      Set(ByVal value As Boolean)
        _isAutoFieldsCheck = value
      End Set
    End Property

    <Browsable(True)> _
     <DefaultValue(False)> _
     <Category("その他"), _
      Description("エラーメッセージに[ エラー項目の論理名 ]を付加する場合はTrueを設定します。")> _
    Public Property IsAppendErrorFiledName() As Boolean
      Get
        Return _isAppendErrorFiledName
      End Get
      Set(ByVal value As Boolean)
        _isAppendErrorFiledName = value
      End Set
    End Property


    ''' <summary>インポートするフィールド情報</summary>
    <Description("読み込みを行うフィールド情報を設定します。"), _
     Category("その他"), Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Fields() As List(Of ImportDataField)
      Get
        Return _fields
      End Get
    End Property

    ''' <summary>標準チェックで使用するエラーメッセージ情報</summary>
    <Category("Extend - エラーチェック"), Browsable(True), _
      Description("標準チェックで使用するエラーメッセージです。"), _
      DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ErrorMsg As InputErrorMessageImport
      Get
        Return Me._errorMsg
      End Get
    End Property

    ''' <summary>行レベルエラーで表示される項目名を設定します。</summary>
    <Browsable(True)> _
    <DefaultValue("行エラー")> _
    <Category("その他"), _
     Description("行レベルエラーで表示される[ エラー項目の論理名 ]を設定します。")> _
    Public Property RowErrorTitle() As String
      Get
        Return _rowErrorTitle
      End Get
      Set(ByVal value As String)
        _rowErrorTitle = value
      End Set
    End Property

    ''' <summary>全体レベルエラーで表示される項目名を設定します。</summary>
    <DefaultValue("全体エラー")> _
    <Browsable(True), Category("その他"), _
      Description("全体レベルエラーで表示される[ エラー項目の論理名 ]を設定します。")> _
    Public Property TableErrorTitle() As String
      Get
        Return _tableErrorTitle
      End Get
      Set(ByVal value As String)
        _tableErrorTitle = value
      End Set
    End Property

    ''' <summary>
    ''' 各カラムに対してTrimを行うかのタイプ
    ''' </summary>
    Public Enum FieldTrimType
      ''' <remarks>なにもTrim実行しない</remarks>
      None
      ''' <remarks>前後の全角／半角スペースをTrim</remarks>
      AllTrimEntity
      ''' <remarks>前後の全角／半角スペースを先頭からTrim</remarks>
      AllTrimStartEntity
      ''' <remarks>前後の全角／半角スペースを末尾からTrim</remarks>
      AllTrimEndEntity

      ''' <remarks>編集文字列のみの前後の全角／半角スペースをTrim</remarks>
      EditTrimEntityOnly
      ''' <remarks>編集文字列のみの前後の全角／半角スペースを先頭からTrim</remarks>
      EditTrimStartEntityOnly
      ''' <remarks>編集文字列のみの前後の全角／半角スペースを末尾からTrim</remarks>
      EditTrimEndEntityOnly
    End Enum

    ''' <summary>
    ''' The type-and-string form has the type's converter turn "AllTrimEndEntity" into the enum
    ''' member. It must name the same member as the _fieldsTrim initializer, or the designer will
    ''' treat the real default as a changed value.
    ''' </summary>
    <DefaultValue(GetType(FieldTrimType), "AllTrimEndEntity")> _
    <Description("各フィールドに対して自動でTrimを実行するかを設定します。Trimされる文字は、全角／半角スペースです。"), _
    Category("ＣＳＶ／固定長"), Browsable(True)> _
    Public Property FieldsTrim() As FieldTrimType
      Get
        Return _fieldsTrim
      End Get
      Set(ByVal value As FieldTrimType)
        _fieldsTrim = value
      End Set
    End Property

  End Class

End Namespace
