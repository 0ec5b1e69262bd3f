' Holds the default wording of the input-check error messages as read/write string properties.
' Each property is backed by a private field whose initializer is the default text. Every property
' is Overridable, so InputErrorMessageImport can swap in shorter texts that every caller then gets
' through virtual dispatch. Designer attributes group all of them under one property-grid
' category. Several texts contain $paramN$ tokens that nothing in this class replaces, so whoever
' shows a message must fill them. No property checks, trims or rejects what it is given.
Imports System
Imports System.ComponentModel

Namespace Norroto.West.Core.Errors

    ''' <summary>
    ''' ExpandableObjectConverter lets a control that exposes an instance of this class as a
    ''' property show it in the property grid as a collapsible node. Each message then becomes a
    ''' child row that can be edited separately.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class InputErrorMessage

        '汎用エラーメッセージ
        Private _errMsgHanyo As String = "入力内容に誤りがあります。\n入力された内容が正しいか確認してください。"
        '汎用エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("汎用エラー"), _
         BrowsableAttribute(True), _
         DefaultValue("入力内容に誤りがあります。\n入力された内容が正しいか確認してください。")> _
        Public Overridable Property ErrMsgHanyo() As String
            Get
                ' The field initializer and the DefaultValue attribute carry identical text. The
                ' designer compares the current value with DefaultValue to decide whether to
                ' serialize it, and whether a reset is possible. If only one of the two is
                ' changed, an untouched message is written out as if it had been edited.
                Return _errMsgHanyo
            End Get
            Set(ByVal value As String)
                ' Any string is stored exactly as given, including Nothing or an empty string.
                ' Nothing here checks for tokens, line breaks or length, so a bad value only shows
                ' up where the message is displayed.
                _errMsgHanyo = value
            End Set
        End Property

        '必須入力エラー
        Private _errMsgMustInput As String = "必須入力です。\n値を入力してください。"
        '必須入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("必須入力"), _
         BrowsableAttribute(True), _
         DefaultValue("必須入力です。\n値を入力してください。")> _
        Public Overridable Property ErrMsgMustInput() As String
            Get
                ' Visual Basic string literals have no escape sequences, so "\n" in these defaults
                ' is stored as a backslash followed by the letter n, two characters. Turning it
                ' into a line break is left to the code that displays the message.
                Return _errMsgMustInput
            End Get
            Set(ByVal value As String)
                ' Each property owns exactly one field, so setting one message never changes
                ' another, even when two defaults share a first sentence.
                _errMsgMustInput = value
            End Set
        End Property

        '必須選択エラー
        Private _errMsgMustSelect As String = "必須選択です。\n項目を選択してください。"
        '必須選択エラープロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("必須選択"), _
         BrowsableAttribute(True), _
         DefaultValue("必須選択です。\n項目を選択してください。")> _
        Public Overridable Property ErrMsgMustSelect() As String
            Get
                ' This property and ErrMsgMustChecked use the same grid description text. In the
                ' designer they are told apart only by property name and default wording.
                Return _errMsgMustSelect
            End Get
            Set(ByVal value As String)
                _errMsgMustSelect = value
            End Set
        End Property

        '必須入力行エラー
        Private _errMsgMustLineInput As String = "最低１行以上の情報を入力してください。"
        '必須入力行プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("グリッド必須入力"), _
         BrowsableAttribute(True), _
         DefaultValue("最低１行以上の情報を入力してください。")> _
        Public Overridable Property ErrMsgMustLineInput() As String
            Get
                ' No tokens appear in this text, so it can be shown as stored without
                ' substitution.
                Return _errMsgMustLineInput
            End Get
            Set(ByVal value As String)
                _errMsgMustLineInput = value
            End Set
        End Property

        '不一致のコンボ用エラーメッセージ
        Private _errMsgUnMatchComboList As String = "入力された内容はリストで表示されている内容に存在しません。\n正しい内容をリストから選択するかリストに存在する内容を入力してください。"
        '不一致のコンボ用エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("リストの一覧に存在しない内容を入力(コンボ DropDown、Simple用)"), _
         BrowsableAttribute(True), _
         DefaultValue("入力された内容はリストで表示されている内容に存在しません。\n正しい内容をリストから選択するかリストに存在する内容を入力してください。")> _
        Public Overridable Property ErrMsgUnMatchComboList() As String
            Get
                Return _errMsgUnMatchComboList
            End Get
            Set(ByVal value As String)
                _errMsgUnMatchComboList = value
            End Set
        End Property

        '不一致のデータベース用エラーメッセージ
        Private _errMsgUnMatchDatabase As String = "入力された内容はデータベースの登録情報に存在しません。\n入力された内容が正しいか確認してください。"
        '不一致のデータベース用エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("データベースに存在しない内容を入力"), _
         BrowsableAttribute(True), _
         DefaultValue("入力された内容はデータベースの登録情報に存在しません。\n入力された内容が正しいか確認してください。")> _
        Public Overridable Property ErrMsgUnMatchDatabase() As String
            Get
                ' InputErrorMessageImport overrides this property with its own field. On an import
                ' instance, every read and write through this name reaches the derived field, and
                ' _errMsgUnMatchDatabase here keeps its initial text unused.
                Return _errMsgUnMatchDatabase
            End Get
            Set(ByVal value As String)
                _errMsgUnMatchDatabase = value
            End Set
        End Property

        '必須チェックエラー
        Private _errMsgMustChecked As String = "必須選択です。\n最低１つ以上の項目を選択してください。"
        '必須チェックエラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("必須選択"), _
         BrowsableAttribute(True), _
         DefaultValue("必須選択です。\n最低１つ以上の項目を選択してください。")> _
        Public Overridable Property ErrMsgMustChecked() As String
            Get
                ' The default opens with the same sentence as ErrMsgMustSelect and differs only in
                ' its second line, which asks for at least one item.
                Return _errMsgMustChecked
            End Get
            Set(ByVal value As String)
                _errMsgMustChecked = value
            End Set
        End Property

        '数字のみエラーメッセージ
        Private _errMsgNumberOnly As String = "数字のみ入力可能です。\n[ 0 ～ 9 ]の範囲で入力してください。"
        '数字のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("数字のみ入力可能"), _
         BrowsableAttribute(True), _
         DefaultValue("数字のみ入力可能です。\n[ 0 ～ 9 ]の範囲で入力してください。")> _
        Public Overridable Property ErrMsgNumberOnly() As String
            Get
                ' Fixed text with no tokens; the [ 0 ～ 9 ] range is literal wording for the user,
                ' not a placeholder.
                Return _errMsgNumberOnly
            End Get
            Set(ByVal value As String)
                _errMsgNumberOnly = value
            End Set
        End Property

        '数値のみエラーメッセージ
        Private _errMsgNumericOnly As String = "数値のみ入力可能です。\n次の条件に一致するように入力してください。\n[ 最大桁数 = 整数部：$param1$桁、小数部：$param2$桁 ]、[ 負数 = $param3$ ]"
        '数値のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("数値のみ入力可能。$paramX$と記述すると指定文字が置き換えられます。パラメータの意味は次の通りです。" & vbNewLine & _
                              "$param1$ ･･･ 整数部の最大桁数" & vbNewLine & _
                              "$param2$ ･･･ 小数部の最大桁数" & vbNewLine & _
                              "$param3$ ･･･ 負数[ 入力可能 or 入力不可 ]"), _
         BrowsableAttribute(True), _
         DefaultValue("数値のみ入力可能です。\n次の条件に一致するように入力してください。\n[ 最大桁数 = 整数部：$param1$桁、小数部：$param2$桁 ]、[ 負数 = $param3$ ]")> _
        Public Overridable Property ErrMsgNumericOnly() As String
            Get
                ' The description attribute defines three tokens: integer digits, fraction digits
                ' and whether negatives are allowed. For example, filling $param1$ with 5,
                ' $param2$ with 2 and $param3$ with 入力不可 yields "整数部：5桁、小数部：2桁 ]、[ 負数 = 入力不可 ]".
                ' The template itself is stored unfilled.
                Return _errMsgNumericOnly
            End Get
            Set(ByVal value As String)
                ' Overridden in InputErrorMessageImport, whose default uses the same three tokens
                ' in one bracket. Code that fills $param1$ to $param3$ works with either template.
                _errMsgNumericOnly = value
            End Set
        End Property

        '半角のみエラーメッセージ
        Private _errMsgNarrowCharOnly As String = "半角のみ入力可能です。\n入力文字をすべて半角で入力してください。"
        '半角のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("半角のみ入力可能"), _
         BrowsableAttribute(True), _
         DefaultValue("半角のみ入力可能です。\n入力文字をすべて半角で入力してください。")> _
        Public Overridable Property ErrMsgNarrowCharOnly() As String
            Get
                ' This and the next three character-class messages carry no tokens and differ only
                ' in which character class they name.
                Return _errMsgNarrowCharOnly
            End Get
            Set(ByVal value As String)
                _errMsgNarrowCharOnly = value
            End Set
        End Property

        '全角のみエラーメッセージ
        Private _errMsgWideCharOnly As String = "全角のみ入力可能です。\n入力文字をすべて全角で入力してください。"
        '全角のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("全角のみ入力可能"), _
         BrowsableAttribute(True), _
         DefaultValue("全角のみ入力可能です。\n入力文字をすべて全角で入力してください。")> _
        Public Overridable Property ErrMsgWideCharOnly() As String
            Get
                Return _errMsgWideCharOnly
            End Get
            Set(ByVal value As String)
                _errMsgWideCharOnly = value
            End Set
        End Property

        '半角小文字のみエラーメッセージ
        Private _errMsgLowerNarrowCharOnly As String = "半角小文字のみ入力可能です。\n入力文字をすべて半角小文字で入力してください。"
        '半角小文字のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("半角小文字のみ入力可能"), _
         BrowsableAttribute(True), _
         DefaultValue("半角小文字のみ入力可能です。\n入力文字をすべて半角小文字で入力してください。")> _
        Public Overridable Property ErrMsgLowerNarrowCharOnly() As String
            Get
                ' Narrow-lowercase and narrow-uppercase each have their own property, so a caller
                ' checking case must pick the matching one.
                Return _errMsgLowerNarrowCharOnly
            End Get
            Set(ByVal value As String)
                _errMsgLowerNarrowCharOnly = value
            End Set
        End Property

        '半角大文字のみエラーメッセージ
        Private _errMsgUpperNarrowCharOnly As String = "半角大文字のみ入力可能です。\n入力文字をすべて半角大文字で入力してください。"
        '半角大文字のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("半角大文字のみ入力可能"), _
         BrowsableAttribute(True), _
         DefaultValue("半角大文字のみ入力可能です。\n入力文字をすべて半角大文字で入力してください。")> _
        Public Overridable Property ErrMsgUpperNarrowCharOnly() As String
            Get
                Return _errMsgUpperNarrowCharOnly
            End Get
            Set(ByVal value As String)
                _errMsgUpperNarrowCharOnly = value
            End Set
        End Property

        '不完全な日時入力エラー
        Private _errMsgIncompleteDate As String = "日付の入力が不完全です。\n入力内容に不備がないか確認してください。"
        '不完全な日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("不完全な日付の入力"), _
         BrowsableAttribute(True), _
         DefaultValue("日付の入力が不完全です。\n入力内容に不備がないか確認してください。")> _
        Public Overridable Property ErrMsgIncompleteDate() As String
            Get
                ' Incomplete and invalid dates are separate messages, so the checker, not this
                ' class, decides which case applies.
                Return _errMsgIncompleteDate
            End Get
            Set(ByVal value As String)
                _errMsgIncompleteDate = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDate As String = "日付として認識できません。\n閏年や末日などの入力に誤りがないか確認してください。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません。\n閏年や末日などの入力に誤りがないか確認してください。")> _
        Public Overridable Property ErrMsgNoDate() As String
            Get
                ' The generic invalid-date text names no format. The four format-specific
                ' properties that follow each show an example of the expected digits.
                Return _errMsgNoDate
            End Get
            Set(ByVal value As String)
                _errMsgNoDate = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDateYYYYMMDD As String = _
                        "日付として認識できません(年月日)。\n入力方法の例：[ 2008年9月12日 ]なら[ 20080912 ]で入力してください。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力(YYYYMMDD形式)"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません(年月日)。\n入力方法の例：[ 2008年9月12日 ]なら[ 20080912 ]で入力してください。")> _
        Public Overridable Property ErrMsgNoDateYYYYMMDD() As String
            Get
                ' The example line writes the same date two ways, with 20080912 as the eight-digit
                ' year-month-day form. The import subclass overrides this with a one-line text
                ' that drops the example.
                Return _errMsgNoDateYYYYMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoDateYYYYMMDD = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDateYYYYMM As String = _
                        "日付として認識できません(年月)。\n入力方法の例：[ 2008年9月 ]なら[ 200809 ]で入力してください。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力(YYYYMM形式)"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません(年月)。\n入力方法の例：[ 2008年9月 ]なら[ 200809 ]で入力してください。")> _
        Public Overridable Property ErrMsgNoDateYYYYMM() As String
            Get
                ' Same pattern with six digits, year and month only, e.g. 200809. Also overridden
                ' in InputErrorMessageImport.
                Return _errMsgNoDateYYYYMM
            End Get
            Set(ByVal value As String)
                _errMsgNoDateYYYYMM = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDateYYMMDD As String = _
                        "日付として認識できません(年月日)。\n入力方法の例：[ 08年9月12日 ]なら[ 080912 ]で入力してください。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力(YYMMDD形式)"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません(年月日)。\n入力方法の例：[ 08年9月12日 ]なら[ 080912 ]で入力してください。")> _
        Public Overridable Property ErrMsgNoDateYYMMDD() As String
            Get
                ' Two-digit year variant, e.g. 080912, six digits like the year-month form, so
                ' callers must choose by format rather than by length. Also overridden in the
                ' import subclass.
                Return _errMsgNoDateYYMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoDateYYMMDD = value
            End Set
        End Property

        '無効の日時入力エラー
        Private _errMsgNoDateMMDD As String = _
                        "日付として認識できません(月日)。\n入力方法の例：[ 9月12日 ]なら[ 0912 ]で入力してください。"
        '無効の日時入力エラー プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("無効な日付の入力(MMDD形式)"), _
         BrowsableAttribute(True), _
         DefaultValue("日付として認識できません(月日)。\n入力方法の例：[ 9月12日 ]なら[ 0912 ]で入力してください。")> _
        Public Overridable Property ErrMsgNoDateMMDD() As String
            Get
                ' Month-day variant, four digits such as 0912. Also overridden in the import
                ' subclass.
                Return _errMsgNoDateMMDD
            End Get
            Set(ByVal value As String)
                _errMsgNoDateMMDD = value
            End Set
        End Property

        '範囲外エラーメッセージ[ 1つ ]
        Private _errMsgRangeS As String = "入力範囲に誤りがあります。\n次の範囲で入力してください。\n[ $param1$ ]$param2$。"
        '範囲外エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("入力可能範囲外(１つ）"), _
         BrowsableAttribute(True), _
         DefaultValue("入力範囲に誤りがあります。\n次の範囲で入力してください。\n[ $param1$ ]$param2$。")> _
        Public Overridable Property ErrMsgRangeS() As String
            Get
                ' $param1$ sits inside the brackets and $param2$ directly after them, before the
                ' closing full stop. One filled range therefore reads "[ range ]suffix。" with no
                ' space between.
                Return _errMsgRangeS
            End Get
            Set(ByVal value As String)
                _errMsgRangeS = value
            End Set
        End Property

        '範囲外エラーメッセージ[ 2つ ]
        Private _errMsgRangeW As String = "入力範囲に誤りがあります。\n次の範囲で入力してください。\n[ $param1$ ]$param2$、[ $param3$ ]$param4$。"
        '範囲外エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("入力可能範囲外(２つ）"), _
         BrowsableAttribute(True), _
         DefaultValue("入力範囲に誤りがあります。\n次の範囲で入力してください。\n[ $param1$ ]$param2$、[ $param3$ ]$param4$。")> _
        Public Overridable Property ErrMsgRangeW() As String
            Get
                ' Two range slots in the same layout as ErrMsgRangeS, joined by 、. All four tokens
                ' must be filled, or the literal $paramN$ text is shown.
                Return _errMsgRangeW
            End Get
            Set(ByVal value As String)
                _errMsgRangeW = value
            End Set
        End Property

        '文字数範囲外エラーメッセージ[ 1つ ]
        Private _errMsgLengthRangeS As String = "入力桁数に誤りがあります。\n[ $param1$ ]で入力してください。"
        '文字数範囲外エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("入力可能桁数範囲外(１つ）"), _
         BrowsableAttribute(True), _
         DefaultValue("入力桁数に誤りがあります。\n[ $param1$ ]で入力してください。")> _
        Public Overridable Property ErrMsgLengthRangeS() As String
            Get
                ' Single-slot length message: the whole allowed length text goes into $param1$,
                ' e.g. 8 gives "[ 8 ]で入力してください。".
                Return _errMsgLengthRangeS
            End Get
            Set(ByVal value As String)
                _errMsgLengthRangeS = value
            End Set
        End Property

        '文字数範囲外エラーメッセージ[ 2つ ]
        Private _errMsgLengthRangeW As String = "入力桁数に誤りがあります。\n[ $param1$ ～ $param2$ ]の範囲で入力してください。"
        '文字数範囲外エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("入力可能桁数範囲外(２つ）"), _
         BrowsableAttribute(True), _
         DefaultValue("入力桁数に誤りがあります。\n[ $param1$ ～ $param2$ ]の範囲で入力してください。")> _
        Public Overridable Property ErrMsgLengthRangeW() As String
            Get
                ' Range form: for example, with $param1$ = 3 and $param2$ = 10 the bracket reads
                ' "[ 3 ～ 10 ]". The separator ～ is literal, so callers pass bare limits.
                Return _errMsgLengthRangeW
            End Get
            Set(ByVal value As String)
                _errMsgLengthRangeW = value
            End Set
        End Property

        'ファイルパス存在エラーメッセージ
        Private _errMsgFileExists As String = _
               "入力または選択されたファイルが存在しません。\nファイルパスに誤りがないか確認してください。"
        'ファイルの存在チェック用エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("存在しないファイルパス"), _
         BrowsableAttribute(True), _
         DefaultValue("入力または選択されたファイルが存在しません。\nファイルパスに誤りがないか確認してください。")> _
        Public Overridable Property ErrMsgFileExists() As String
            Get
                ' Fixed text with no tokens; it does not name the missing path.
                Return _errMsgFileExists
            End Get
            Set(ByVal value As String)
                _errMsgFileExists = value
            End Set
        End Property

        'ディレクトリパス存在エラーメッセージ
        Private _errMsgDirExists As String = _
               "入力または選択されたディレクトリパス(フォルダ)が存在しません。\nディレクトリパスに誤りがないか確認してください。"
        'ディレクトリパスの存在チェック用エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("存在しないフォルダパス"), _
         BrowsableAttribute(True), _
         DefaultValue("入力または選択されたディレクトリパス(フォルダ)が存在しません。\nディレクトリパスに誤りがないか確認してください。")> _
        Public Overridable Property ErrMsgDirExists() As String
            Get
                ' Directory counterpart of ErrMsgFileExists, also without tokens.
                Return _errMsgDirExists
            End Get
            Set(ByVal value As String)
                _errMsgDirExists = value
            End Set
        End Property

        '他コントロール大小関係エラーメッセージ
        Private _errMsgControlRange As String = _
               "[ $param1$ ]との大小関係に誤りがあります。\n[ $param1$ <= $param2$ ]となるように入力してください。"
        '他コントロール大小関係エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("他コントロールとの大小関係"), _
         BrowsableAttribute(True), _
         DefaultValue("[ $param1$ ]との大小関係に誤りがあります。\n[ $param1$ <= $param2$ ]となるように入力してください。")> _
        Public Overridable Property ErrMsgControlRange() As String
            Get
                ' $param1$ appears twice, once as the other control's label and once on the left
                ' of <=. Whatever fills it must replace every occurrence, or the second stays as
                ' literal text.
                Return _errMsgControlRange
            End Get
            Set(ByVal value As String)
                _errMsgControlRange = value
            End Set
        End Property

        '行間重複エラーメッセージ
        Private _errMsgGridDupe As String = _
                "[ $param1$ ]が重複しています($param2$)。\nこれらの内容は重複しないように入力してください。"
        '行間重複エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("グリッド重複"), _
         BrowsableAttribute(True), _
         DefaultValue("[ $param1$ ]が重複しています($param2$)。\nこれらの内容は重複しないように入力してください。")> _
        Public Overridable Property ErrMsgGridDupe() As String
            Get
                ' $param1$ goes inside brackets and $param2$ inside parentheses after 重複しています, so
                ' each is filled independently.
                Return _errMsgGridDupe
            End Get
            Set(ByVal value As String)
                _errMsgGridDupe = value
            End Set
        End Property

        '列内重複エラーメッセージ
        Private _errMsgColumnDupe As String = _
                "入力された内容が重複しています。\n入力内容を変更するか同一内容が入力されている行の内容を変更してください。"
        '列内重複エラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("列内の重複"), _
         BrowsableAttribute(True), _
         DefaultValue("入力された内容が重複しています。\n入力内容を変更するか同一内容が入力されている行の内容を変更してください。")> _
        Public Overridable Property ErrMsgColumnDupe() As String
            Get
                ' Unlike ErrMsgGridDupe this text has no tokens, so it cannot name the clashing
                ' row.
                Return _errMsgColumnDupe
            End Get
            Set(ByVal value As String)
                _errMsgColumnDupe = value
            End Set
        End Property

        '電話番号(数字＋ハイフン)のみエラーメッセージ
        Private _errMsgTelHaihun As String = _
                        "電話番号として認識できません。\n半角数字とハイフンで入力してください。"
        '電話番号(数字＋ハイフン)のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("電話番号(数字＋ハイフン)のみ入力可能"), _
         BrowsableAttribute(True), _
         DefaultValue("電話番号として認識できません。\n半角数字とハイフンで入力してください。")> _
        Public Overridable Property ErrMsgTelHaihun() As String
            Get
                ' Fixed text; the allowed characters are only described in words here.
                Return _errMsgTelHaihun
            End Get
            Set(ByVal value As String)
                _errMsgTelHaihun = value
            End Set
        End Property

        '郵便番号[ 3桁-4桁 ]のみエラーメッセージ
        Private _errMsgZipHaihun As String = _
                        "郵便番号として認識できません。\n[ 999-9999 ]の形式で入力してください。"
        '郵便番号[ 3桁-4桁 ]のみエラーメッセージ プロパティ
        <CategoryAttribute("Extend - エラーチェック"), _
         DescriptionAttribute("郵便番号(999-9999)のみ入力可能"), _
         BrowsableAttribute(True), _
         DefaultValue("郵便番号として認識できません。\n[ 999-9999 ]の形式で入力してください。")> _
        Public Overridable Property ErrMsgZipHaihun() As String
            Get
                ' The 999-9999 pattern is literal wording shown to the user, three digits, hyphen,
                ' four digits, not a placeholder.
                Return _errMsgZipHaihun
            End Get
            Set(ByVal value As String)
                _errMsgZipHaihun = value
            End Set
        End Property

    End Class

End Namespace
