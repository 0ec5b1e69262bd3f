' Specializes the input error messages for importing data. It overrides the database-mismatch,
' numeric and four date-format texts with shorter defaults, and adds messages for empty imports,
' blank lines, unformatted dates, record sizes and CSV field parsing. Each override declares a
' private field with the same name as the base one. Because base fields are private the names do
' not clash, and virtual dispatch makes reads through the property, even from base-class code, use
' the field here. The added properties are not Overridable and are grouped into two further grid
' categories.
Imports System
Imports System.ComponentModel

Namespace Norroto.West.Core.Errors

    ''' <summary>
    ''' Repeats the expandable converter so an import instance also shows as a collapsible node in
    ''' the property grid.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class InputErrorMessageImport
        Inherits InputErrorMessage

        '不一致のデータベース用エラーメッセージ
        Private _errMsgUnMatchDatabase As String = "入力された内容はデータベースの登録情報に存在しません。"
        '不一致のデータベース用エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("データベースに存在しない内容を入力"), _
         BrowsableAttribute(True), _
         DefaultValue("入力された内容はデータベースの登録情報に存在しません。")> _
        Public Overrides Property ErrMsgUnMatchDatabase() As String
            Get
                ' The default drops the base text's second line, leaving one sentence. The base
                ' field still exists but is never reached through this property on an import
                ' instance.
                Return _errMsgUnMatchDatabase
            End Get
            Set(ByVal value As String)
                _errMsgUnMatchDatabase = value
            End Set
        End Property

        '数値のみエラーメッセージ
        Private _errMsgNumericOnly As String = "数値のみ入力可能です。\n[ 最大桁数 = (整数部：$param1$桁、小数部：$param2$桁)、負数 = $param3$ ]"
        '数値のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("数値のみ入力可能。$paramX$と記述すると指定文字が置き換えられます。パラメータの意味は次の通りです。" & vbNewLine & _
                              "$param1$ ･･･ 整数部の最大桁数" & vbNewLine & _
                              "$param2$ ･･･ 小数部の最大桁数" & vbNewLine & _
                              "$param3$ ･･･ 負数[ 入力可能 or 入力不可 ]"), _
         BrowsableAttribute(True), _
         DefaultValue("数値のみ入力可能です。\n[ 最大桁数 = (整数部：$param1$桁、小数部：$param2$桁)、負数 = $param3$ ]")> _
        Public Overrides Property ErrMsgNumericOnly() As String
            Get
                ' Keeps the same three tokens as the base template but places them in one
                ' bracketed clause on the second line.
                Return _errMsgNumericOnly
            End Get
            Set(ByVal value As String)
                _errMsgNumericOnly = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDateYYYYMMDD As String = _
                        "日付として認識できません(年月日)。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力(YYYY/MM/DD形式)"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません(年月日)。")> _
        Public Overrides Property ErrMsgNoDateYYYYMMDD() As String
            Get
                ' The description names a slash-separated format, while
                ' ErrMsgNoUnFormatDateYYYYMMDD below covers the unseparated digits. Both start
                ' with the same default text.
                Return _errMsgNoDateYYYYMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoDateYYYYMMDD = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDateYYYYMM As String = _
                        "日付として認識できません(年月)。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力(YYYY/MM形式)"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません(年月)。")> _
        Public Overrides Property ErrMsgNoDateYYYYMM() As String
            Get
                ' Single-line override; like the other date overrides it has no example of the
                ' expected input.
                Return _errMsgNoDateYYYYMM
            End Get
            Set(ByVal value As String)
                _errMsgNoDateYYYYMM = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDateYYMMDD As String = _
                        "日付として認識できません(年月日)。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力(YY/MM/DD形式)"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません(年月日)。")> _
        Public Overrides Property ErrMsgNoDateYYMMDD() As String
            Get
                ' Same default text as the YYYYMMDD override, so the two are distinguished only by
                ' property name unless one is edited.
                Return _errMsgNoDateYYMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoDateYYMMDD = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDateMMDD As String = _
                        "日付として認識できません(月日)。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力(MM/DD形式)"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません(月日)。")> _
        Public Overrides Property ErrMsgNoDateMMDD() As String
            Get
                ' Month-day override with a single sentence and no tokens.
                Return _errMsgNoDateMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoDateMMDD = value
            End Set
        End Property

        '取込件数０件エラーメッセージ
        Private _errMsgNoImportData As String = "指定されたデータ(ファイル)に取り込めるデータが存在しません。"
        '取込件数０件エラーメッセージ プロパティ
        <Category("Extend - エラーチェック"), _
         Description("取込件数０件"), _
         Browsable(True), _
         DefaultValue("指定されたデータ(ファイル)に取り込めるデータが存在しません。")> _
        Public Property ErrMsgNoImportData() As String
            Get
                ' Category, Description and Browsable are the same attributes as the suffixed
                ' names above; Visual Basic resolves the short form.
                Return _errMsgNoImportData
            End Get
            Set(ByVal value As String)
                _errMsgNoImportData = value
            End Set
        End Property

        '空白行エラーメッセージ
        Private _errMsgEmptyLine As String = "読み込んだ行が空白(ブランク)です。"
        '空白行エラーメッセージ プロパティ
        <Category("Extend - エラーチェック"), _
         Description("空白行"), _
         Browsable(True), _
         DefaultValue("読み込んだ行が空白(ブランク)です。")> _
        Public Property ErrMsgEmptyLine() As String
            Get
                ' Fixed text with no tokens, so it cannot say which line was blank.
                Return _errMsgEmptyLine
            End Get
            Set(ByVal value As String)
                _errMsgEmptyLine = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoUnFormatDateYYYYMMDD As String = _
                        "日付として認識できません(年月日)。"
        '無効の日時入力エラー プロパティ
        <Category("Extend - エラーチェック"), _
         Description("無効な日付の入力(YYYYMMDD形式)"), _
         Browsable(True), _
         DefaultValue("日付として認識できません(年月日)。")> _
        Public Property ErrMsgNoUnFormatDateYYYYMMDD() As String
            Get
                ' Shares its default text with the overridden ErrMsgNoDateYYYYMMDD. Editing one
                ' never changes the other, because each has its own field.
                Return _errMsgNoUnFormatDateYYYYMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoUnFormatDateYYYYMMDD = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoUnFormatDateYYYYMM As String = _
                        "日付として認識できません(年月)。"
        '無効の日時入力エラー プロパティ
        <Category("Extend - エラーチェック"), _
         Description("無効な日付の入力(YYYYMM形式)"), _
         Browsable(True), _
         DefaultValue("日付として認識できません(年月)。")> _
        Public Property ErrMsgNoUnFormatDateYYYYMM() As String
            Get
                ' Unformatted year-month counterpart; separate field, same pattern.
                Return _errMsgNoUnFormatDateYYYYMM
            End Get
            Set(ByVal value As String)
                _errMsgNoUnFormatDateYYYYMM = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoUnFormatDateYYMMDD As String = _
                        "日付として認識できません(年月日)。"
        '無効の日時入力エラー プロパティ
        <Category("Extend - エラーチェック"), _
         Description("無効な日付の入力(YYMMDD形式)"), _
         Browsable(True), _
         DefaultValue("日付として認識できません(年月日)。")> _
        Public Property ErrMsgNoUnFormatDateYYMMDD() As String
            Get
                ' Two-digit-year unformatted variant with the same default text as the four-digit
                ' one.
                Return _errMsgNoUnFormatDateYYMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoUnFormatDateYYMMDD = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoUnFormatDateMMDD As String = _
                        "日付として認識できません(月日)。"
        '無効の日時入力エラー プロパティ
        <Category("Extend - エラーチェック"), _
         Description("無効な日付の入力(MMDD形式)"), _
         Browsable(True), _
         DefaultValue("日付として認識できません(月日)。")> _
        Public Property ErrMsgNoUnFormatDateMMDD() As String
            Get
                ' Last of the four unformatted-date messages; like the others it has no tokens.
                Return _errMsgNoUnFormatDateMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoUnFormatDateMMDD = value
            End Set
        End Property

        'レコードサイズ(指定以下)エラーメッセージ
        Private _errMsgLengthUnder As String = "読み込まれた行は指定サイズ[ $param1$ Byte ]を下回っています。"
        'レコードサイズ(指定以下)エラーメッセージ プロパティ
        <Category("Extend - 固定長専用"), _
         Description("レコードサイズ(指定以下)"), _
         Browsable(True), _
         DefaultValue("読み込まれた行は指定サイズ[ $param1$ Byte ]を下回っています。")> _
        Public Property ErrMsgLengthUnder() As String
            Get
                ' Grouped under the fixed-length category. $param1$ takes only the number, since
                ' "Byte" is literal: for example, 120 gives "[ 120 Byte ]".
                Return _errMsgLengthUnder
            End Get
            Set(ByVal value As String)
                _errMsgLengthUnder = value
            End Set
        End Property

        'レコードサイズ(指定以上)エラーメッセージ
        Private _errMsgLengthOver As String = "読み込まれた行は指定サイズ[ $param1$ Byte ]をオーバーしています。"
        'レコードサイズ(指定以上)エラーメッセージ プロパティ
        <Category("Extend - 固定長専用"), _
         Description("レコードサイズ(指定以上)"), _
         Browsable(True), _
         DefaultValue("読み込まれた行は指定サイズ[ $param1$ Byte ]をオーバーしています。")> _
        Public Property ErrMsgLengthOver() As String
            Get
                ' Uses the same token and unit as ErrMsgLengthUnder, so one filled size value
                ' serves either message.
                Return _errMsgLengthOver
            End Get
            Set(ByVal value As String)
                _errMsgLengthOver = value
            End Set
        End Property

        'フィールド数(指定以下)エラーメッセージ
        Private _errMsgFieldCountUnder As String = "読み込まれた行は指定フィールド数[ $param1$ ]を下回っています。"
        'フィールド数(指定以下)エラーメッセージ プロパティ
        <Category("Extend - ＣＳＶ専用"), _
         Description("フィールド数(指定以下)"), _
         Browsable(True), _
         DefaultValue("読み込まれた行は指定フィールド数[ $param1$ ]を下回っています。")> _
        Public Property ErrMsgFieldCountUnder() As String
            Get
                ' Grouped under the CSV category. $param1$ takes the expected field count, e.g. 12
                ' gives "[ 12 ]".
                Return _errMsgFieldCountUnder
            End Get
            Set(ByVal value As String)
                _errMsgFieldCountUnder = value
            End Set
        End Property

        'フィールド解析不可エラーメッセージ
        Private _errMsgFieldUnParse As String = "読み込まれた行は設定内容に誤りがあるためフィールドとして分解できません。"
        'フィールド解析不可エラーメッセージ プロパティ
        <Category("Extend - ＣＳＶ専用"), _
         Description("フィールド解析不可"), _
         Browsable(True), _
         DefaultValue("読み込まれた行は設定内容に誤りがあるためフィールドとして分解できません。")> _
        Public Property ErrMsgFieldUnParse() As String
            Get
                ' Fixed text with no tokens; it does not name the setting or field that failed to
                ' split.
                Return _errMsgFieldUnParse
            End Get
            Set(ByVal value As String)
                _errMsgFieldUnParse = value
            End Set
        End Property

    End Class

End Namespace
