' Extends the WinForms TextBox with per-control input rules: filtering typed keys, limiting length
' in Shift_JIS bytes, converting width and case, showing a display format that is removed on focus
' and put back on leave, and validating with type, range, length and cross-control checks. Error
' display, message templates and value save/restore all go through the owning form, reached by
' MyForm as a FormExBase. A key press runs OnKeyPress, then ErrorCheckKeyPress; an Enter key runs
' ErrorCheck, then MyErrorCheck and RangeErrorCheck, before KeyPressEnter and the focus move.
' Focus changes call AutoFormatEnter and AutoFormatLeave while _isFormatting is set. Every read
' and write of Text passes through AutoFormatGetText and AutoFormatSetText.
Imports System.Text.RegularExpressions
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.EnumType
Imports Norroto.West.Core.Errors
Imports Norroto.West.Core.Utility
Imports System.ComponentModel
Imports Norroto.West.Core.Designer

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' TextBoxの機能拡張クラス
    ''' </summary>
    ''' <remarks></remarks>
    <ToolboxBitmap(GetType(TextBox))> _
    <Designer(GetType(TextBoxExBaseDesigner))> _
    Public Class TextBoxExBase
        Inherits TextBox
        Implements IInputControl, IInputError, IControlClear _
            , IControlSearch, IUserModified, ILinkControl _
            , IControlValueManagement

        ''' <summary>
        ''' 自動書式変換の種別を定義する
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum AutoFormatList As Integer
            None = 0                ' 自動書式変換なし
            Numeric = 1             ' 数値入力
            ''' <summary>
            ''' On display a numeric value is padded with leading zeros to MaxLength. On focus the
            ''' zeros before the last character are stripped, so '00123' with MaxLength 5 is edited
            ''' as '123' and read back as '00123'.
            ''' </summary>
            PadZero = 2             ' 0詰め、ゼロTrim
            ''' <summary>
            ''' Edited as 7 characters (GetEditMaxLength) and shown in an 8-character box after
            ''' leave; the getter returns the ZipF-formatted text.
            ''' </summary>
            ZipCode = 3             ' 郵便番号
            ''' <summary>
            ''' Edited with MaxLength 8 and displayed with MaxLength 10 after AutoFormatLeave; a 2-
            ''' or 4-digit entry can be completed from today's date when IsShortCutInput is on.
            ''' </summary>
            DateYYYYMMDD = 4        ' 日付（西暦／月／日）
            ''' <summary>
            ''' Edited with MaxLength 6 and displayed with MaxLength 7; two digits can be completed
            ''' with the current year.
            ''' </summary>
            DateYYYYMM = 5          ' 日付（西暦／月）
            ''' <summary>
            ''' Edited with MaxLength 6 and displayed with MaxLength 8 through the @@/@@/@@ mask of
            ''' SharedFormat.OriginalF.
            ''' </summary>
            DateYYMMDD = 6          ' 日付（年／月／日）
            ''' <summary>
            ''' Edited with MaxLength 4 and displayed with MaxLength 5 through the @@/@@ mask; two
            ''' digits can be completed with the current month.
            ''' </summary>
            DateMMDD = 7            ' 日付（月／日）
            ''' <summary>
            ''' All conversion is delegated to the UserFormatGetText, UserFormatSetText,
            ''' UserFormatEnter and UserFormatLeave events; the editing width falls back to the
            ''' MaxLength set through the property.
            ''' </summary>
            UserFormat = 8          ' 独自書式
        End Enum

        ''' <summary>
        ''' エラーチェック種別を定義する
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum ErrorCheckTypeList As Integer
            ''' <summary>
            ''' With None the key filter in ErrorCheckKeyPress is off, but MyErrorCheck still
            ''' applies must-input, range, minimum length and ControlRangeCheckTarget checks.
            ''' </summary>
            None = 0                    ' エラーチェックなし

            ''' <summary>
            ''' The key filter passes each typed character to SharedCheck.IsNumber; when the ZipCode
            ''' auto format is on, MyErrorCheck removes the zip format before the same check on the
            ''' whole text.
            ''' </summary>
            Number = 1                  ' 数値
            ''' <summary>
            ''' Keys are limited to digits, '-' when IsNumericMinus is True and '.' when
            ''' MaxNumericSyosu is above zero; range and cross-control comparisons are made as
            ''' Decimal instead of as strings.
            ''' </summary>
            Numeric = 2                 ' 数値（IsNumericで使われる数値）
            ''' <summary>
            ''' With IsAutoCast these four types also convert typed keys and the whole text to the
            ''' required width or case instead of only rejecting them.
            ''' </summary>
            NarrowChar = 3              ' 半角のみ
            WideChar = 4                ' 全角
            LowerNarrowChar = 5         ' 半角・小文字
            UpperNarrowChar = 6         ' 半角・大文字

            ''' <summary>
            ''' For the four date types each typed key must pass SharedCheck.IsNumber; the full
            ''' value is checked by pattern or by SharedCheck in MyErrorCheck.
            ''' </summary>
            DateYYYYMMDD = 7            ' 日付（西暦／月／日）
            DateYYYYMM = 8              ' 日付（西暦／月）
            DateYYMMDD = 9              ' 日付（年／月／日）
            DateMMDD = 10               ' 日付（月／日）

            FilePath = 11               ' ファイルパス（ファイルが存在することを確認）
            SaveFilePath = 12           ' 保存用ファイルパス（ファイルの親ディレクトリ存在を確認）
            DirectoryPath = 13          ' ディレクトリパス
        End Enum

        ''' <summary>
        ''' 範囲チェックの種別を定義する
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum RangeCheckTypeList As Integer
            ''' <summary>
            ''' With RangeMinValue 10 and RangeMaxValue 20: OverToUnder accepts 10 through 20,
            ''' OverToDown accepts 10 up to but not 20, UpToUnder accepts above 10 through 20,
            ''' UpToDown accepts only values strictly between. With one bound set, only that bound's
            ''' half of the rule is applied.
            ''' </summary>
            OverToUnder = 0             ' X以上から、Y以下
            OverToDown = 1              ' X以上から、Y未満
            UpToUnder = 2               ' Xより上から、Y以下
            UpToDown = 3                ' Xより上から、Y未満
        End Enum

        ''' <summary>
        ''' Enterキーが押された後に行われる待ち合わせ動作を定義する
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum EnterKeyWaitActions As Integer
            None = 0                    ' 待ち合わせ動作なし
            ''' <summary>
            ''' The cursor is set on the top-level control for the duration of the Enter-key
            ''' handling in OnKeyPress and reset to Default in its Finally.
            ''' </summary>
            WaitCursor = 1          ' マウスポインタを待ちカーソルに
        End Enum

#Region "イベント"

        ''' <summary>
        ''' Enabledプロパティが更新された後に発生する
        ''' </summary>
        ''' <remarks></remarks>
        Event EnabledAnyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ILinkControl.EnabledAnyChanged

        ''' <summary>
        ''' Visibleプロパティが更新された後に発生する
        ''' </summary>
        ''' <remarks></remarks>
        Event VisibleAnyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ILinkControl.VisibleAnyChanged


        ''' <summary>
        ''' エラーチェックを行う前に発生する
        ''' </summary>
        ''' <remarks></remarks>
        Event ErrorChecking(ByVal sender As Object, ByVal e As ErrorCheckingEventArgs) Implements IInputError.ErrorChecking

        ''' <summary>
        ''' エラーチェックが成功した後に(エラーメッセージの設定が行われる前に)発生する
        ''' ここで、エラープロバイダーに渡すエラーメッセージなどの指定が可能
        ''' </summary>
        ''' <remarks></remarks>
        Event ErrorChecked(ByVal sender As Object, ByVal e As ErrorCheckedEventArgs) Implements IInputError.ErrorChecked

        ''' <summary>
        ''' マルチライン以外のコントロールでKeyPressイベントでEnterキーが押された時に
        ''' エラーチェックを行い、エラーチェックが成功した時に発生する。
        ''' </summary>
        ''' <remarks></remarks>
        Event KeyPressEnter(ByVal sender As Object, ByVal e As KeyPressEnterEventArgs) Implements IInputControl.KeyPressEnter

        ''' <summary>
        ''' クリア動作が行われる前に発生する
        ''' クリア動作に先立ち外部より指定したい情報がある場合に使用する
        ''' </summary>
        ''' <remarks></remarks>
        Event ControlClearing(ByVal sender As Object, ByVal e As ControlClearingEventArgs) Implements IControlClear.ControlClearing

        ''' <summary>
        ''' クリア動作が行われた後に発生する
        ''' </summary>
        ''' <remarks></remarks>
        Event ControlCleared(ByVal sender As Object, ByVal e As ControlClearedEventArgs) Implements IControlClear.ControlCleared

        ''' <summary>
        ''' コントロールの検索動作が開始される前に発生する
        ''' </summary>
        ''' <remarks></remarks>
        Event ControlSearching(ByVal sender As Object, ByVal e As ControlSearchingEventArgs) Implements IControlSearch.ControlSearching

        ''' <summary>
        ''' コントロールの検索動作が終了した後に発生する
        ''' </summary>
        ''' <remarks></remarks>
        Event ControlSearched(ByVal sender As Object, ByVal e As ControlSearchedEventArgs) Implements IControlSearch.ControlSearched

        ''' <summary>
        ''' コントロールの検索動作でユーザー設定の検索動作を行うために発生する
        ''' </summary>
        ''' <remarks></remarks>
        Event UserControlSearch(ByVal sender As Object, ByVal e As UserControlSearchEventArgs) Implements IControlSearch.UserControlSearch

        ''' <summary>
        ''' 自動フォーマットの設定で取得時にどのような値を返却するかを決定する
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event UserFormatGetText(ByVal sender As Object, ByVal e As UserFormatGetTextEventArgs)

        ''' <summary>
        ''' 自動フォーマットの設定で値がセットされる時にどのように表示するか（ユーザー指定のフォーマットで値を取得して入力する）
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event UserFormatSetText(ByVal sender As Object, ByVal e As UserFormatSetTextEventArgs)

        ''' <summary>
        ''' 自動フォーマットの設定でフォーカス取得時にどのような値を表示するかを設定する(未入力時は空を返却する)
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event UserFormatEnter(ByVal sender As Object, ByVal e As UserFormatEnterEventArgs)

        ''' <summary>
        ''' 自動フォーマットの設定でフォーカス喪失時にどのような値を返却するかを決定する(未入力時は「.」などを返却する)
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event UserFormatLeave(ByVal sender As Object, ByVal e As UserFormatLeaveEventArgs)

#End Region

#Region "動作関連プロパティー"

        ''' <summary>
        ''' 他のコントロールと連動するコントロール情報を設定します。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作") _
        , Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。") _
        , Browsable(True) _
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Content) _
        > Public ReadOnly Property LinkControl() As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
            Get
                Return _linkControl
            End Get
        End Property
        ''' <summary>
        ''' The list instance is created once and never reassigned, so the designer's Content
        ''' serialization and any caller fill this same list.
        ''' </summary>
        Private _linkControl As New List(Of LinkControlSetteing)

#End Region

#Region "公開プロパティー"

#Region "Enabledプロパティー"

        ''' <summary>
        ''' オーバーライド
        ''' Enabledプロパティ
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shadows Property Enabled() As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal Value As Boolean)
                ' The base value is stored before the event is raised, so handlers read the new
                ' state; the event fires on every assignment, even when the value is unchanged.
                ' Because the property shadows rather than overrides, only assignments through a
                ' TextBoxExBase-typed reference reach this setter.
                MyBase.Enabled = Value
                OnEnabledAnyChanged(New System.EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' オーバーライド
        ''' Visibleプロパティ
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shadows Property Visible() As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(ByVal Value As Boolean)
                ' Same order as Enabled: the base Visible is set first, then VisibleAnyChanged is
                ' raised on every assignment made through this type.
                MyBase.Visible = Value
                OnVisibleAnyChanged(New System.EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' EnabledAnyChangedイベントを発生させる
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks>デザイン時は発生させない</remarks>
        Protected Friend Sub OnEnabledAnyChanged(ByVal e As System.EventArgs) Implements ILinkControl.OnEnabledAnyChanged
            If Me.DesignMode = True Then Exit Sub
            RaiseEvent EnabledAnyChanged(Me, e)
        End Sub

        ''' <summary>
        ''' VisibleAnyChangedイベントを発生させる
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks>デザイン時は発生させない</remarks>
        Protected Friend Sub OnVisibleAnyChanged(ByVal e As System.EventArgs) Implements ILinkControl.OnVisibleAnyChanged
            If Me.DesignMode = True Then Exit Sub
            RaiseEvent VisibleAnyChanged(Me, e)
        End Sub

#End Region

#Region "終了"

#End Region

#Region "入力コントロール関連の設定"

        ''' <summary>
        ''' フォーカスを取得した時にテキストを全選択状態にするかを設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("フォーカスを取得した時にテキストを選択状態にする場合はTrueを設定してください。") _
        , DefaultValue(True) _
        , Category("Extend - 動作") _
        , Browsable(True) _
        > Public Property IsSelectAll() As Boolean
            Get
                Return _isSelectAll
            End Get
            Set(ByVal Value As Boolean)
                _isSelectAll = Value
            End Set
        End Property
        ''' <summary>
        ''' IsSelectAllプロパティのバッキング変数
        ''' </summary>
        Private _isSelectAll As Boolean = True '' コードで設定、変更、取得

        ''' <summary>
        ''' 最大入力桁数をShift_JISコードとして設定する
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトでは「Shift_JISとしてMaxLength」となっている</remarks>
        <Description("MaxLengthの制御をShift_JISとする場合はTrueを設定してください。") _
        , DefaultValue(True) _
        , Category("Extend - 動作") _
        , Browsable(True) _
        > Public Property IsMaxLengthSJis() As Boolean
            Get
                Return _isMaxLengthSJis
            End Get
            Set(ByVal Value As Boolean)
                ' Read by OnKeyPress (passed to SharedControl.MaxLengthSJisKeyPress), by
                ' MaxLengthTextChanged and by the MinLength check in MyErrorCheck, which then
                ' counts bytes and appends ' Byte' to its message.
                _isMaxLengthSJis = Value
            End Set
        End Property
        ''' <summary>
        ''' IsMaxLengthSJisプロパティのバッキング変数
        ''' </summary>
        Private _isMaxLengthSJis As Boolean = True '' コードで設定、変更、取得

        ''' <summary>
        ''' 入力制約に半角全角などの制約がある場合、入力制約に合わせて自動変換を行う場合はTrueを設定する。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("エラーチェックの動作種別で[ 半角、大／小文字 ]の制約があれば自動変換を行う場合はTrueを設定してください。") _
        , Category("Extend - 動作") _
        , Browsable(True) _
        , DefaultValue(False) _
        > Public Property IsAutoCast() As Boolean
            Get
                Return _isAutoCast
            End Get
            Set(ByVal Value As Boolean)
                ' Used in two places: ErrorCheckKeyPress converts the typed character before
                ' checking it, and AutoCastTextChanged converts the whole text after any change,
                ' which also covers pasted text.
                _isAutoCast = Value
            End Set
        End Property
        ''' <summary>
        ''' IsAutoCastプロパティのバッキング変数
        ''' </summary>
        Private _isAutoCast As Boolean = False '' コードで設定、変更、取得

        ''' <summary>
        ''' 文字列を自動でフォーマットする場合に設定する内容です。書式に違反する文字列の入力は無効になります。
        ''' </summary>
        ''' <value>AutoFormatListの内容</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("設定した内容で自動的に書式を変換して表示やTextプロパティの内容などを取得／設定します。") _
        , Category("Extend - 動作") _
        , Browsable(True) _
        , DefaultValue(GetType(AutoFormatList), "None") _
        > Public Property IsAutoFormat() As AutoFormatList
            Get
                Return _isAutoFormat
            End Get
            Set(ByVal Value As AutoFormatList)
                ' Changing the format does not rewrite the current text; the new format takes
                ' effect at the next focus change, Text assignment or Text read.
                _isAutoFormat = Value
            End Set
        End Property
        ''' <summary>
        ''' IsAutoFormatプロパティのバッキング変数
        ''' </summary>
        Private _isAutoFormat As AutoFormatList = AutoFormatList.None

        ''' <summary>
        ''' コントロール全般で共通の設定を行う項目です。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("入力関連のコントロール全般での共通設定を行います。") _
        , Category("Extend - 動作") _
        , Browsable(True) _
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Content) _
        , DefaultValue(False) _
        > Public ReadOnly Property ControlSetting() As InputControlSetting Implements IInputControl.ControlSetting
            Get
                ' OnKeyPress reads IsMoveEnterKey from this object, and the
                ' ControlRangeCheckTarget error message reads ViewItemName from both controls'
                ' settings.
                Return _myControlSetting
            End Get
        End Property
        ''' <summary>
        ''' コントロール設定の内容をホールドするバッキング変数
        ''' </summary>
        Private _myControlSetting As New InputControlSetting


        ''' <summary>
        ''' 入力必須桁数を設定する。
        ''' </summary>
        ''' <remarks></remarks>
        <Description("最小入力桁数を設定します。") _
        , Category("Extend - 動作") _
        , Browsable(True) _
        , DefaultValue(0) _
        > Public Property MinLength() As Integer
            Get
                Return _minLength
            End Get
            Set(ByVal value As Integer)
                ' Zero turns the minimum-length check off. The upper bound used with it comes from
                ' GetEditMaxLength, not directly from MaxLength.
                _minLength = value
            End Set
        End Property
        Private _minLength As Integer = 0

        ''' <summary>
        ''' 自動フォーマットを使用している場合にショートカット入力を可としたときはTrueを設定する。
        ''' </summary>
        ''' <remarks>現在は日付のショートカット入力のみ対応</remarks>
        <Description("IsAutoFormatプロパティが指定されている場合にショートカット入力をサポートする場合はTrueを設定してください。現在は、日付のショートカット入力のみ対応しており、ローカル日付を使用して01や0201と入力すると20090201などと入力可能になります。") _
        , Category("Extend - 動作") _
        , Browsable(True) _
        , DefaultValue(True) _
        > Public Property IsShortCutInput() As Boolean
            Get
                Return _isShortCutInput
            End Get
            Set(ByVal value As Boolean)
                ' Only the four date formats read this, in AutoFormatGetText and AutoFormatLeave,
                ' where 2 or 4 digits are completed from today's date.
                _isShortCutInput = value
            End Set
        End Property
        Private _isShortCutInput As Boolean = True

#End Region

#Region "エラーチェックのプロパティー"

        ''' <summary>
        ''' エラーチェックの動作を指定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>
        ''' エラーチェックの動作はいろいろ選択できるので詳しい内容は、ErrorCheckTypeListを参照してください。
        ''' </remarks>
        <Description("エラーチェックの動作を設定します。設定値の詳しい内容は、[ Norroto.West.Core.Forms.TextBoxExBase.ErrorCheckTypeList ]を参照してください。") _
        , Category("Extend - エラーチェック") _
        , Browsable(True) _
        , DefaultValue(GetType(ErrorCheckTypeList), "None") _
        > Public Property ErrorCheckType() As ErrorCheckTypeList
            Get
                Return _errorCheckType
            End Get
            Set(ByVal value As ErrorCheckTypeList)
                ' Besides MyErrorCheck, this value selects the key filter in ErrorCheckKeyPress
                ' and the conversion in AutoCastTextChanged, and switches RangeErrorCheck and the
                ' ControlRangeCheckTarget comparison between Decimal and string ordering.
                _errorCheckType = value
            End Set
        End Property
        Private _errorCheckType As ErrorCheckTypeList = ErrorCheckTypeList.None '' コードで設定、変更、取得

        ''' <summary>
        ''' ErrorCheckType = ErrorCheckTypeList.Numeric の時にマイナス入力の可否を設定する。
        ''' </summary>
        ''' <remarks></remarks>
        <Description("エラーチェックでNumericが選択されている場合にマイナスを許可す場合はTrueを設定します。") _
        , Category("Extend - エラーチェック") _
        , Browsable(True) _
        , DefaultValue(False) _
        > Public Property IsNumericMinus() As Boolean
            Get
                Return _isNumericMinus
            End Get
            Set(ByVal value As Boolean)
                ' Also adds one character to the Numeric editing width in GetEditMaxLength and
                ' chooses the wording placed into $param3$ of the Numeric error message.
                _isNumericMinus = value
            End Set
        End Property
        ''' <summary>
        ''' IsNumericMinusのバッキング変数
        ''' </summary>
        Private _isNumericMinus As Boolean = False

        ''' <summary>
        ''' ErrorCheckType = ErrorCheckTypeList.Numeric の時の整数部の許容桁数を設定する。
        ''' </summary>
        ''' <remarks></remarks>
        <Description("エラーチェックでNumericが選択されている場合の許容される整数部の桁数を設定します。") _
        , Category("Extend - エラーチェック") _
        , Browsable(True) _
        , DefaultValue(0) _
        > Public Property MaxNumericSeisu() As Integer
            Get
                Return _maxNumericSeisu
            End Get
            Set(ByVal value As Integer)
                ' Zero means no integer-digit limit: GetEditMaxLength keeps the current width, and
                ' the Numeric auto format uses MaxLength as the limit instead (1000 during
                ' AutoFormatLeave).
                _maxNumericSeisu = value
            End Set
        End Property
        ''' <summary>
        ''' MaxNumericSeisuのバッキング変数
        ''' </summary>
        Private _maxNumericSeisu As Integer = 0

        ''' <summary>
        ''' ErrorCheckType = ErrorCheckTypeList.Numeric の時の小数部の許容桁数を設定する。
        ''' </summary>
        ''' <remarks></remarks>
        <Description("エラーチェックでNumericが選択されている場合の許容される小数部の桁数を設定します。") _
        , Category("Extend - エラーチェック") _
        , Browsable(True) _
        , DefaultValue(0) _
        > Public Property MaxNumericSyosu() As Integer
            Get
                Return _maxNumericSyosu
            End Get
            Set(ByVal value As Integer)
                ' A value above zero lets '.' through the key filter, adds that many fixed
                ' decimals to the display mask and adds the decimals plus one for the point to the
                ' editing width.
                _maxNumericSyosu = value
            End Set
        End Property
        ''' <summary>
        ''' MaxNumericSyosuのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _maxNumericSyosu As Integer = 0

        ''' <summary>
        ''' エラープロバイダーに設定する内容を保持する
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property ErrorInfo() As InputErrorInfo Implements IInputError.ErrorInfo
            Get
                ' ClearErrorItem replaces this object on every ErrorCheck and ControlClear, so a
                ' reference obtained earlier does not see later errors.
                Return _errorInfo
            End Get
        End Property
        ''' <summary>
        ''' ErrorInfoのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _errorInfo As New InputErrorInfo

        ''' <summary>
        ''' 必須入力かを設定する
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(True) _
        , Description("必須入力チェックを行うかを設定します。必須チェックを行う場合はTrueに設定してください。") _
        , DefaultValue(False) _
        , Category("Extend - エラーチェック") _
        > Public Property IsMustInput() As Boolean
            Get
                Return _isMustInput
            End Get
            Set(ByVal value As Boolean)
                ' Checked twice: ErrorCheck lets an empty optional value pass early, and
                ' MyErrorCheck reports the must-input message for an empty required value before
                ' any type check.
                _isMustInput = value
            End Set
        End Property
        Private _isMustInput As Boolean = False

        ''' <summary>
        ''' コントロール独自でエラープロバイダーの表示方法を指定する場合に設定する内容です。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(True) _
        , Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。") _
        , Category("Extend - エラーチェック") _
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Content) _
        > Public ReadOnly Property ErrorProviderSetting() As InputErrorProviderSetting
            Get
                ' Passed with each error text to the form's error provider, both from SetErrorItem
                ' and when ErrorChecked handlers supply messages.
                Return _errorProviderSetting
            End Get
        End Property
        ''' <summary>
        ''' ErrorProviderSettingのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _errorProviderSetting As New InputErrorProviderSetting

        ''' <summary>
        ''' コントロール独自でエラー処理の動作を指定する場合に設定する内容です。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(True) _
        , Description("コントロールで処理するエラー処理(動作など)を指定する場合に設定する内容です。") _
        , Category("Extend - エラーチェック") _
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Content) _
        > Public ReadOnly Property ErrorSetting() As InputErrorSetting
            Get
                ' Handed to SharedControl.IsNeedControlAutoCheck in ErrorCheck; its RunErrorCheck
                ' also decides whether the Enter key runs ErrorCheck in OnKeyPress (NoCheck and
                ' UserCallOnly skip it).
                Return _errorSetting
            End Get
        End Property
        ''' <summary>
        ''' ErrorSettingのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _errorSetting As New InputErrorSetting

        ''' <summary>
        ''' 入力可能な最小値(以上)を設定する。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("入力可能な最小値を設定します。未入力の場合は最小値なしとみなします。また、[ ErrorCheckType = Numeric ]とされている場合は数値として比較を行います。") _
        , Category("Extend - エラーチェック") _
        , Browsable(True) _
        , DefaultValue("") _
        > Public Property RangeMinValue() As String
            Get
                Return _rangeMinValue
            End Get
            Set(ByVal value As String)
                ' With ErrorCheckType Numeric, RangeErrorCheck calls Decimal.Parse on this string,
                ' which throws on text it cannot read; with other types it is compared as a string
                ' using VB's comparison operators.
                _rangeMinValue = value
            End Set
        End Property
        Private _rangeMinValue As String = ""

        ''' <summary>
        ''' 入力可能最大(以下)を設定する。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("入力可能な最大値を設定します。未入力の場合は最大値なしとみなします。また、[ ErrorCheckType = Numeric ]とされている場合は数値として比較を行います。") _
        , Category("Extend - エラーチェック") _
        , Browsable(True) _
        , DefaultValue("") _
        > Public Property RangeMaxValue() As String
            Get
                Return _rangeMaxValue
            End Get
            Set(ByVal value As String)
                ' Same rules as RangeMinValue; an empty string leaves the upper side open.
                _rangeMaxValue = value
            End Set
        End Property
        Private _rangeMaxValue As String = ""

        ''' <summary>
        ''' 範囲チェックの種別を設定する
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("範囲チェックの種別を設定します(以上、以下など)。") _
        , Category("Extend - エラーチェック") _
        , Browsable(True) _
        , DefaultValue(GetType(RangeCheckTypeList), "OverToUnder") _
        > Public Property RangeCheckType() As RangeCheckTypeList
            Get
                Return _rangeCheckType
            End Get
            Set(ByVal value As RangeCheckTypeList)
                ' Also chooses the words placed into the range error message, such as 以上 and 未満.
                _rangeCheckType = value
            End Set
        End Property
        Private _rangeCheckType As RangeCheckTypeList = RangeCheckTypeList.OverToUnder


        ''' <summary>
        ''' Another box whose Text must not be greater than this box's Text; the check runs only
        ''' when both texts are non-empty, and compares as Decimal for Numeric or as strings
        ''' otherwise.
        ''' </summary>
        Private _controlRangeCheckTarget As TextBoxExBase = Nothing
        <Description("範囲チェックを行う対象のコントロールを設定してください。範囲チェックは[ 指定したコントロール ] ＜＝ [ このコントロール ]のTextプロパティを比較します。") _
        , Category("Extend - エラーチェック") _
        , Browsable(True) _
        , DefaultValue(GetType(TextBoxExBase), "Nothing") _
        > Public Property ControlRangeCheckTarget() As TextBoxExBase
            Get
                Return _controlRangeCheckTarget
            End Get
            Set(ByVal value As TextBoxExBase)
                _controlRangeCheckTarget = value
            End Set
        End Property

#End Region

#Region "初期化関連のプロパティー"

        ''' <summary>
        ''' クリア処理を行うかを設定する
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(True) _
        , Description("自動でクリア処理を行う場合はTrueを設定します。") _
        , DefaultValue(True) _
        , Category("Extend - 初期化") _
        > Public Property IsControlClear() As Boolean Implements IControlClear.IsControlClear
            Get
                Return _isControlClear
            End Get
            Set(ByVal value As Boolean)
                ' When False, ControlClear leaves the text as it is but still clears errors,
                ' raises both events and may restore a saved value.
                _isControlClear = value
            End Set
        End Property
        Private _isControlClear As Boolean = True

        ''' <summary>
        ''' クリア処理の内で未入力なった時Textにセットする文字を設定する。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 初期化") _
        , DefaultValue("") _
        , Description("自動でクリア処理が行われた場合に設定される文字です") _
        , Browsable(True) _
        > Public Property ClearText() As String
            Get
                Return _clearText
            End Get
            Set(ByVal value As String)
                ' Used only by ControlClear, which writes it to MyBase.Text.
                _clearText = value
            End Set
        End Property
        ''' <summary>
        ''' ClearTextプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _clearText As String = ""

        ''' <summary>
        ''' Enterキーが押された場合に行われる待ち合わせ動作を設定する。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(True) _
        , Description("Enterキーが押された場合に行う待ち合わせ動作を設定します。" & vbCrLf & "WaitCursor：マウスポインタを砂時計に変更") _
        , Category("Extend - 表示") _
        , DefaultValue(GetType(EnterKeyWaitActions), "None") _
        > Public Property EnterKeyWaitAction() As EnterKeyWaitActions
            Get
                Return _enterKeyWaitAction
            End Get
            Set(ByVal value As EnterKeyWaitActions)
                _enterKeyWaitAction = value
            End Set
        End Property
        ''' <summary>
        ''' EnterKeyWaitActionプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _enterKeyWaitAction As EnterKeyWaitActions = EnterKeyWaitActions.None

#End Region

#Region "検索関連プロパティー"

        ''' <summary>
        ''' 検索動作モードを取得／設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("検索動作モードを取得／設定します。") _
        , Category("Extend - 検索") _
        , Browsable(True) _
        , DefaultValue(GetType(ControlSearchModeList), "None") _
        > Public Property ControlSearchMode() As ControlSearchModeList Implements IControlSearch.ControlSearchMode
            Get
                Return _controlSearchMode
            End Get
            Set(ByVal value As ControlSearchModeList)
                ' UserSearch raises only UserControlSearch; every other mode raises
                ' ControlSearching first and then opens the dialog chosen in ControlSearchExcute.
                _controlSearchMode = value
            End Set
        End Property
        ''' <summary>
        ''' ControlSearchModeプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _controlSearchMode As ControlSearchModeList = ControlSearchModeList.None

        ''' <summary>
        ''' EasySearchWindowとやり取りを行う際に使用するパラメーターを設定する
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Category("Extend - 検索") _
        , Browsable(True) _
        , Description("検索画面とのやり取りに使用するパラメータを設定してください。") _
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Content) _
        > Public ReadOnly Property EasySearchParams() As EasySearchWindowParams Implements IControlSearch.EasySearchParams
            Get
                ' The same instance is handed to EasySearchWindow, read back for the selected
                ' value and the cancel flag, and passed to ControlSearchedEventArgs in every
                ' search mode.
                Return _easySearchParams
            End Get
        End Property
        ''' <summary>
        ''' EasySearchParamsプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _easySearchParams As New EasySearchWindowParams

        ''' <summary>
        ''' 検索アイコンのクリックイベントを関連付ける
        ''' </summary>
        ''' <param name="ctl">検索アイコンを持つラベル</param>
        ''' <remarks></remarks>
        Protected Friend Sub SearchIconClickAddHandler(ByVal ctl As LabelExBase) Implements IControlSearch.SearchIconClickAddHandler
            ' Each call adds one more handler, so registering the same label twice runs the search
            ' twice per click.
            AddHandler ctl.SearchIconClick, AddressOf CallSearchIconClick
        End Sub

        ''' <summary>
        ''' 検索アイコンがクリックされた時に検索処理を実行する
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Public Sub CallSearchIconClick(ByVal sender As Object, ByVal e As SearchIconClickEventArgs)
            ' A disabled, hidden or read-only box ignores search icon clicks.
            If Me.Enabled = False Then Exit Sub
            If Me.Visible = False Then Exit Sub
            If Me.ReadOnly = True Then Exit Sub

            '' 複数の検索コントロールがある場合はアクティブなコントロールのみ検索を行う
            If e.isManySearchControl = True AndAlso Me.FindForm.ActiveControl.Equals(Me) = False Then Exit Sub

            ' Focus is moved here before searching, so the later Text assignment finds this box as
            ' the form's active control and takes the editing, unformatted branch of
            ' AutoFormatSetText.
            If Me.FindForm.ActiveControl.Equals(Me) = False Then
                Me.Focus()
            End If

            ControlSearchExcute()
        End Sub

#End Region

#Region "保存／復元プロパティー"

        ''' <summary>
        ''' コントロール内容を設定ファイルより保存、復元する場合に設定する
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Category("Extend - 保存／復元") _
        , Browsable(True) _
        , Description("コントロール内容(Textプロパティ)を設定ファイルより復元／保存する場合はTrueを設定します。設定ファイルは、[ MyApplication.GetAppDataRoot ] + [ \NorrotoWestCoreControlValues.xml ]に保存されます。また、復元のタイミングはControlClear(クリア時)で行われ、保存のタイミングはErrorCheck(エラーチェック成功時)に行われます。") _
        , DefaultValue(False) _
        > Public Property IsControlValueManagement() As Boolean Implements IControlValueManagement.IsControlValueManagement
            Get
                ' ErrorCheck writes the value on each path that returns True; ControlClear reads
                ' it back after ClearText has been applied.
                Return _isControlValueManagement
            End Get
            Set(ByVal value As Boolean)
                _isControlValueManagement = value
            End Set
        End Property
        ''' <summary>
        ''' IsControlValueManagementプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _isControlValueManagement As Boolean = False

        ''' <summary>
        ''' 保存／復元時に使用するアクセスキー設定項目
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("コントロール内容を設定ファイルに保存、復元する場合に使用するアクセスキーを設定してください。") _
        , Category("Extend - 保存／復元") _
        , Browsable(True) _
        , DefaultValue(GetType(ControlValueAccessKeyList), "UniqueKey") _
        > Public Property ControlValueAccessKey() As ControlValueAccessKeyList Implements IControlValueManagement.ControlValueAccessKey
            Get
                Return _controlValueAccessKey
            End Get
            Set(ByVal value As ControlValueAccessKeyList)
                _controlValueAccessKey = value
            End Set
        End Property
        ''' <summary>
        ''' ControlValueAccessKeyプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _controlValueAccessKey As ControlValueAccessKeyList = ControlValueAccessKeyList.UniqueKey

        ''' <summary>
        ''' ControlValueAccessKeyプロパティでOriginalKeyを選択した時に使用する文字列を設定する。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("[ ControlValueAccessKey = OriginalKey ]とした場合は、ここで使用するキー文字列を設定してください。ここで指定されたキー文字列で設定が保存されるので複数のコントロールで保存内容を共有できます。") _
        , Category("Extend - 保存／復元") _
        , Browsable(True) _
        , DefaultValue("") _
        > Public Property ControlValueOriginalKey() As String Implements IControlValueManagement.ControlValueOriginalKey
            Get
                Return _controlValueOriginalKey
            End Get
            Set(ByVal value As String)
                _controlValueOriginalKey = value
            End Set
        End Property
        ''' <summary>
        ''' ControlValueOriginalKeyプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _controlValueOriginalKey As String = ""

#End Region

#Region "プロパティー"

        ''' <summary>
        ''' 前回Leavingイベントが発生した時のTextを取得する(未発生はNothing)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property TextForLeaving() As String
            Get
                Return _textForLeaving
            End Get
        End Property
        ''' <summary>
        ''' TextForLeavingプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _textForLeaving As String = Nothing

        ''' <summary>
        ''' 前回Leaveイベントが発生した時のTextを取得する(未発生はNothing)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property TextForLeaved() As String
            Get
                Return _textForLeaved
            End Get
        End Property
        ''' <summary>
        ''' TextForLeavedプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _textForLeaved As String = Nothing

        ''' <summary>
        ''' 前回Enteringイベントが発生した時のTextを取得する(未発生はNothing)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property TextForEnterring() As String
            Get
                Return _textForEnterring
            End Get
        End Property
        ''' <summary>
        ''' TextForEnterringプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _textForEnterring As String = Nothing

        ''' <summary>
        ''' 前回Enteredイベントが発生した時のTextを取得する(未発生はNothing)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property TextForEnterred() As String
            Get
                Return _textForEnterred
            End Get
        End Property
        ''' <summary>
        ''' TextForEnterredプロパティのバッキング変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _textForEnterred As String = Nothing

        ''' <summary>
        ''' 画面表示中に値が更新されているかを判断する
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property UserModified() As Boolean Implements IUserModified.UserModified
            Get
                If Me.Enabled = False Then Return False
                If Me.Visible = False Then Return False
                If Me.ReadOnly = True Then Return False
                ' Before UserModifiedReset is first called the baseline is an empty string, so any
                ' non-empty text counts as modified.
                If Me.Text = _modifiedValue Then Return False
                Return True
            End Get
        End Property
        ''' <summary>
        ''' 確定時の値を保持する変数
        ''' </summary>
        ''' <remarks></remarks>
        Private _modifiedValue As String = ""

#End Region

#End Region

#Region "公開メソッド"
        ''' <summary>
        ''' エラーチェックを行う
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ErrorCheck() As Boolean Implements IInputError.ErrorCheck
            '' エラー情報のクリア
            ClearErrorItem()

            '' --- 自動エラーチェック対象の判定
            If SharedControl.IsNeedControlAutoCheck(Me, ErrorSetting, Me.ReadOnly) = False Then
                ' Even when automatic checking is skipped, the value is saved, as on every other
                ' path that returns True.
                If IsControlValueManagement = True Then
                    ControlValueWrite()
                End If
                Return True
            End If

            '' --- ＜イベント＞エラーチェックイベント
            Dim cancelEe As New ErrorCheckingEventArgs
            ' Handlers can set Cancel to skip all checks; the call then counts as a pass and the
            ' value is still saved.
            RaiseEvent ErrorChecking(Me, cancelEe)
            If cancelEe.Cancel = True Then
                If IsControlValueManagement = True Then
                    ControlValueWrite()
                End If
                Return True
            End If

            '' --- 必須チェックとＯＫ
            If IsMustInput = False AndAlso Me.Text.Length = 0 Then
                ' An empty value that is not required passes here without MyErrorCheck or the
                ' ErrorChecked event.
                If IsControlValueManagement = True Then
                    ControlValueWrite()
                End If
                Return True
            End If

            '' --- 各コントロール共通チェック
            If MyErrorCheck() = False Then Return False

            '' --- ＜イベント＞各コントロールエラーチェック後に、エラーメッセージの設定を行う
            Dim eCheck As New ErrorCheckedEventArgs()
            ' Raised only after MyErrorCheck passes; handlers that add strings to ErrorMessage
            ' make the check fail with their own text.
            RaiseEvent ErrorChecked(Me, eCheck)

            If eCheck.ErrorMessage.Count > 0 Then
                ' Each message is added to the fresh ErrorInfo, and the combined text is shown
                ' through the form's error provider with this control's ErrorProviderSetting.
                For Each seterr As String In eCheck.ErrorMessage
                    '' エラーメッセージの追加
                    _errorInfo.AddError(seterr)
                Next
                '' エラーメッセージの設定
                MyForm.MyErrProvider.SetError(Me, _errorInfo.Item("" & vbCrLf), ErrorProviderSetting)
                ' Failing here, like failing MyErrorCheck, skips ControlValueWrite, so a rejected
                ' value is not saved.
                Return False
            End If

            '' --- 設定ファイルへの保存
            If IsControlValueManagement = True Then
                ControlValueWrite()
            End If

            Return True
        End Function

        ''' <summary>
        ''' エラー項目のクリアを行う
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ClearErrorItem()
            '' エラー情報の初期化
            _errorInfo = New InputErrorInfo

            '' エラーメッセージの設定
            MyForm.MyErrProvider.SetError(Me, "")
        End Sub

        ''' <summary>
        ''' コントロールのクリア処理を行う
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ControlClear() Implements IControlClear.ControlClear
            ' Errors are cleared before ControlClearing is raised, so even a cancelled clear
            ' removes the error indicator.
            ClearErrorItem()

            '' ＜イベント＞コントロールのクリア処理を行う
            Dim eCC As New ControlClearingEventArgs
            RaiseEvent ControlClearing(Me, eCC)
            ' Cancel stops before the text is reset, the saved value is restored and
            ' ControlCleared is raised.
            If eCC.Cancel = True Then Exit Sub

            If IsControlClear = True Then
                MyBase.Text = _clearText
            End If

            If IsControlValueManagement = True Then
                ' Restoring follows the ClearText assignment, so a stored value replaces ClearText
                ' and ClearText remains only when the read returns Nothing. MyBase.Text above
                ' bypasses the auto-format setter, while the restore goes through it.
                ControlValueRead()
            End If

            '' ＜イベント＞コントロールのクリアが終了した時に発生する
            Dim ebtn As New ControlClearedEventArgs
            RaiseEvent ControlCleared(Me, ebtn)

        End Sub
        ''' <summary>
        ''' 初期値を設定する(確定時)
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
            ' Stores the converted Text as the baseline that UserModified compares against;
            ' callers set it once the shown data is committed.
            _modifiedValue = Me.Text
        End Sub
        ''' <summary>
        ''' 検索処理実行
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ControlSearchExcute() Implements IControlSearch.ControlSearchExcute
            '' 砂時計アイコンに変更
            Cursor.Current = Cursors.WaitCursor

            ' The Finally restores the default cursor even when the UserSearch branch exits early
            ' or a dialog throws.
            Try

                ' UserSearch skips ControlSearching and ControlSearched; only UserControlSearch is
                ' raised.
                If _controlSearchMode = ControlSearchModeList.UserSearch Then
                    '' ＜イベント＞ユーザー独自の検索動作を行う
                    Dim eUcs As New UserControlSearchEventArgs
                    RaiseEvent UserControlSearch(Me, eUcs)
                    '' 終了
                    Exit Sub
                Else
                    '' ＜イベント＞コントロールの検索動作が開始される前に発生する
                    Dim eCs As New ControlSearchingEventArgs
                    ' ControlSearching handlers fill eCs with the custom dialogs used later by the
                    ' ForOrg modes.
                    RaiseEvent ControlSearching(Me, eCs)

                    Select Case _controlSearchMode
                        Case ControlSearchModeList.EasySearch
                            '' --- 汎用検索画面を使用した検索を行う
                            Using fm As New EasySearchWindow
                                ' The window works on the shared _easySearchParams object, so the
                                ' cancel flag and the selected value are read from it after
                                ' ShowDialog returns.
                                fm.EsParams = _easySearchParams
                                fm.ShowDialog(Me.FindForm)
                                ' On a selection the text is set, validated and fully selected;
                                ' ControlSearched is raised whether or not the search was
                                ' cancelled.
                                If _easySearchParams.IsSearchCancel = False Then
                                    Me.Text = _easySearchParams.ResultSelectValue.ToString
                                    '' エラーチェック
                                    Me.ErrorCheck()
                                    '' 全選択状態
                                    Me.SelectAll()
                                End If
                                '' ＜イベント＞コントールの検索動作が終了した時に発生する
                                Dim eCd As New ControlSearchedEventArgs(_easySearchParams)
                                RaiseEvent ControlSearched(Me, eCd)
                            End Using
                        Case ControlSearchModeList.CalendarSearch
                            '' --- カレンダー画面を使用した検索を行う
                            Using fm As New CalendarWindow
                                ' If the current text parses as a date under the current culture,
                                ' the calendar opens on it; otherwise the calendar keeps its own
                                ' starting date.
                                Dim tmpDt As New Date
                                If Date.TryParse(Me.Text, tmpDt) = True Then
                                    '' ローカル日付変換を行う
                                    fm.InitDateToDate = tmpDt
                                End If
                                fm.ShowDialog(Me.FindForm)
                                If fm.IsDateSelect = True Then
                                    Me.Text = fm.SelectDateToString
                                    '' エラーチェック
                                    Me.ErrorCheck()
                                    '' 全選択状態
                                    Me.SelectAll()
                                End If
                                '' ＜イベント＞コントールの検索動作が終了した時に発生する
                                Dim eCd As New ControlSearchedEventArgs(_easySearchParams)
                                ' The calendar mode also passes _easySearchParams to
                                ' ControlSearchedEventArgs, so handlers receive the easy-search
                                ' parameters here as well.
                                RaiseEvent ControlSearched(Me, eCd)
                            End Using
                        ' The file and folder modes pass the current text to a SharedControl
                        ' dialog helper and hand the returned string to ExcuteSearchDialog, where
                        ' an empty result leaves the text unchanged.
                        Case ControlSearchModeList.OpenFileSearchForCsv
                            '' --- CSVファイル形式の開く検索を行う
                            ExcuteSearchDialog(SharedControl.ShowOpenFileDialogCsv(Me.Text))
                        Case ControlSearchModeList.OpenFileSearchForTxt
                            '' --- TXTファイル形式の開く検索を行う
                            ExcuteSearchDialog(SharedControl.ShowOpenFileDialogTxt(Me.Text))
                        Case ControlSearchModeList.OpenFileSearchForAll
                            '' --- すべてのファイル形式の開く検索を行う
                            ExcuteSearchDialog(SharedControl.ShowOpenFileDialogAll(Me.Text))
                        ' The custom dialog comes from eCs, so it has to be supplied by a
                        ' ControlSearching handler before this branch runs.
                        Case ControlSearchModeList.OpenFileSearchForOrg
                            '' --- 独自定義形式の開く検索を行う
                            ExcuteSearchDialog(SharedControl.ShowOpenFileDialog(eCs.OpenFileSearchDialog, Me.Text))
                        Case ControlSearchModeList.SaveFileSearchForCsv
                            '' --- CSVファイル保存形式の保存検索を行う
                            ExcuteSearchDialog(SharedControl.ShowSaveFileDialogCsv(Me.Text))
                        Case ControlSearchModeList.SaveFileSearchForTxt
                            '' --- TXTファイル保存形式の保存検索を行う
                            ExcuteSearchDialog(SharedControl.ShowSaveFileDialogTxt(Me.Text))
                        Case ControlSearchModeList.SaveFileSearchForAll
                            '' --- すべてのファイル形式の保存検索を行う
                            ExcuteSearchDialog(SharedControl.ShowSaveFileDialogAll(Me.Text))
                        Case ControlSearchModeList.SaveFileSearchForOrg
                            '' --- 独自定義形式の保存検索を行う
                            ExcuteSearchDialog(SharedControl.ShowSaveFileDialog(eCs.SaveFileSearchDialog, Me.Text))
                        Case ControlSearchModeList.FolderBrowserSearchForRaed
                            '' --- 読込み用のフォルダー選択検索を行う
                            ExcuteSearchDialog(SharedControl.ShowFolderBrowserDialogRead(Me.Text))
                        Case ControlSearchModeList.FolderBrowserSearchForWrite
                            '' --- 書き込み用のフォルダー選択検索を行う
                            ExcuteSearchDialog(SharedControl.ShowFolderBrowserDialogWrite(Me.Text))
                        Case ControlSearchModeList.FolderBrowserSearchForOrg
                            '' --- 独自定義形式のフォルダー選択検索を行う
                            ExcuteSearchDialog(SharedControl.ShowFolderBrowserDialog(eCs.FolderBrowserSearchDialog, Me.Text))
                        Case Else
                            '' --- 処理なし
                    End Select

                End If
            Finally
                ' 元に戻す
                Cursor.Current = Cursors.Default
            End Try

        End Sub
        ''' <summary>
        ''' ダイアログでの結果を反映する
        ''' </summary>
        ''' <param name="result">ダイアログでの結果文字列</param>
        ''' <remarks></remarks>
        Private Sub ExcuteSearchDialog(ByVal result As String)

            '' 戻り値が空でなければ反映
            If result <> "" Then
                ' The assignment passes through AutoFormatSetText, then ErrorCheck validates and
                ' may save the new value before it is selected.
                Me.Text = result
                '' エラーチェック
                Me.ErrorCheck()
                '' 全選択状態
                Me.SelectAll()
            End If
            '' ＜イベント＞コントールの検索動作が終了した後に発生する
            Dim eCd As New ControlSearchedEventArgs(_easySearchParams)
            ' Raised on every call, including when the dialog returned an empty string.
            RaiseEvent ControlSearched(Me, eCd)
        End Sub
        ''' <summary>
        ''' ＩＯ操作処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ControlValueRead() Implements IControlValueManagement.ControlValueRead
            ' A Nothing result leaves the text unchanged; any other string, including an empty
            ' one, replaces it through the Text setter and so through AutoFormatSetText.
            Dim readData As String = MyForm.ControlValueRead(Me)
            If readData IsNot Nothing Then
                Me.Text = readData
            End If
        End Sub

        ''' <summary>
        ''' Called by ErrorCheck on each passing path when IsControlValueManagement is True.
        ''' </summary>
        Public Sub ControlValueWrite() Implements IControlValueManagement.ControlValueWrite
            MyForm.ControlValueWrite(Me, Me.Text)
        End Sub
#End Region

#Region "Textプロパティーのオーバーライド"

        ''' <summary>
        ''' 自動フォーマットでは値を取得したり値を入れたりするタイミングで表示を書式に合わせて行う
        ''' 現在のフォーカス状態によりフォーマットするか否を決定する（フォーカス中になければフォーマットを適用する）
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue("")> _
        Public Overrides Property Text() As String
            Get
                ' Reads are converted too: Numeric drops commas, while zip and date formats return
                ' formatted text. Validation, value storage and UserModified all see this
                ' converted value, not the raw box contents.
                ' While the format is put on or taken off, Text is the box's contents: the base
                ' setter skips a value equal to Text, which would keep the box as it was (Mono).
                If _isFormatting Then Return MyBase.Text
                Return AutoFormatGetText()
            End Get
            Set(ByVal value As String)
                ' Every assignment, including those from search dialogs and value restore, passes
                ' through AutoFormatSetText, which turns Nothing into an empty string.
                MyBase.Text = AutoFormatSetText(value)
            End Set
        End Property

        ''' <summary>
        ''' True while AutoFormatEnter or AutoFormatLeave writes the box.
        ''' </summary>
        Private _isFormatting As Boolean

#End Region

#Region "MaxLengthプロパティのオーバーライド"

        ''' <summary>
        ''' オーバーライド
        ''' MaxLengthプロパティ
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property MaxLength() As Integer
            Get
                Return MyBase.MaxLength
            End Get
            Set(ByVal value As Integer)
                ' _baseMaxLength keeps the value set through this property, because
                ' AutoFormatEnter and AutoFormatLeave change MyBase.MaxLength directly and bypass
                ' this setter; the UserFormat editing width falls back to it.
                MyBase.MaxLength = value
                _baseMaxLength = value
            End Set
        End Property
        ''' <summary>
        ''' ユーザー設定のMaxLengthを取得する
        ''' </summary>
        ''' <remarks>このコントロール内部で触るMaxLengthとは違うので注意</remarks>
        Private _baseMaxLength As Integer = 0

#End Region

#Region "FileDialogのオーバーライド"

#End Region

#Region "オーバーライドメソッド"

        ''' <summary>
        ''' オーバーライド
        ''' KeyDownイベント
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            MyBase.OnKeyDown(e)

            '' --- オートコンプリート時のException処理
            If Me.AutoCompleteMode <> AutoCompleteMode.None Then
                ' With AutoComplete on, Enter is passed to OnKeyPress by hand as character 13
                ' (Keys.Enter), so the Enter handling there (error check, KeyPressEnter, focus
                ' move) still runs.
                If e.KeyCode = Keys.Enter Then
                    Me.OnKeyPress(New KeyPressEventArgs(ChrW(e.KeyCode)))
                End If
            End If

        End Sub

        ''' <summary>
        ''' オーバーライド
        ''' KeyPressイベント
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)

            '' ① maxlengthを超える入力を制限
            If SharedControl.MaxLengthSJisKeyPress(MyBase.Text, Me.MaxLength, Me.SelectedText, e, _isMaxLengthSJis) = True Then Exit Sub

            '' ② エラーチェックの制約によるキーコード制限を設ける
            '' → ここでErrorCheckKeyPressをtrueとした場合はHandledフラグをtrueにしておく
            If ErrorCheckKeyPress(e) = True Then
                ' A rejected key is marked handled and the method returns before the base
                ' KeyPress, so the character is not inserted.
                e.Handled = True : Exit Sub
            End If

            '' ③-1 enterキーが押された場合整合性チェックをおこなう
            If SharedControl.IsKeyPressEnterOnly(e) = True Then

                ' The wait action wraps the whole Enter handling; the Finally ends it even after
                ' the early Exit Sub statements.
                Me.EnterKeyWaitActionStart()
                Try

                    '' ③-2 マルチラインでないならEnterKeyのイベントをハンドルする
                    If Me.Multiline = False Then
                        ' Single-line boxes mark Enter as handled so the base KeyPress does not
                        ' process it as a character.
                        e.Handled = True
                    End If

                    '' ③-3 エラーチェックが可能ならエラーチェック
                    If ErrorSetting.RunErrorCheck <> ControlErrorCheckMode.NoCheck AndAlso _
                        ErrorSetting.RunErrorCheck <> ControlErrorCheckMode.UserCallOnly _
                        AndAlso ErrorCheck() = False Then
                        '' 全選択状態
                        Me.SelectAll()
                        ' A failed check keeps the focus here, selects the text, and skips
                        ' KeyPressEnter, the focus move and the base KeyPress.
                        Exit Sub
                    End If

                    '' ③-4 KeyPressEnterイベント
                    Dim ePe As New KeyPressEnterEventArgs
                    ' Handlers can set MoveCancel to keep the focus here when IsMoveEnterKey is
                    ' on.
                    RaiseEvent KeyPressEnter(Me, ePe)

                    '' ③-5 エンター時の動作指定がされている時

                    If _myControlSetting.IsMoveEnterKey = True Then
                        '' 操作キャンセルがなければ
                        If ePe.MoveCancel = False Then
                            '' エンターキーによるフォーカス移動
                            Me.FindForm.SelectNextControl(Me, True, True, True, True)
                        End If

                        '' エンターコントロールを
                        SharedControl.EnterKeyMoveClick(Me.FindForm)
                        ' EnterKeyMoveClick runs even when MoveCancel kept the focus; the method
                        ' then returns without calling the base KeyPress for Enter.
                        Exit Sub
                    End If
                Finally
                    Me.EnterKeyWaitActionEnd()
                End Try
            End If

            '' ④ 通常の処理を行う
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>
        ''' オーバーライド
        ''' TextChanged
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)

            '' ① MaxLengthを超える入力を制限
            MaxLengthTextChanged()

            '' ② AutoCastの自動キャスト
            AutoCastTextChanged()

            '' ③ ベース処理を行う
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>
        ''' オーバーライド
        ''' Enterイベント
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            '' ① フォーカスを得た時にフォーマットから外す
            _isFormatting = True
            ' AutoFormatEnter writes MyBase.Text, which raises TextChanged and runs
            ' MaxLengthTextChanged and AutoCastTextChanged while _isFormatting is True; the
            ' Finally clears the flag even if a format event handler throws.
            Try
                AutoFormatEnter()
            Finally
                _isFormatting = False
            End Try

            '' ② フォーカスを得た時に内容を選択状態にする初期設定
            If _isSelectAll = True Then
                ' SelectAll runs after the unformatted text is in place, so the whole editing
                ' value is selected.
                Me.SelectAll()
            End If

            '' ③ フォーカスを得た時の動作をtry～finallyの内にアクセスする
            _textForEnterring = Me.Text
            ' TextForEnterring and TextForEnterred capture the converted Text just before and just
            ' after the base Enter handlers, so comparing them shows whether a handler changed it;
            ' the Finally records the second value even if a handler throws.
            Try
                '' ベース処理の実行
                MyBase.OnEnter(e)
            Finally
                _textForEnterred = Me.Text
            End Try
        End Sub

        ''' <summary>
        ''' オーバーライド
        ''' Leaveイベント
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)

            '' ① フォーカスを離れた時にフォーマットを適用
            _isFormatting = True
            ' The format is applied before the base Leave handlers run, so those handlers and
            ' TextForLeaving see the text after formatting.
            Try
                AutoFormatLeave()
            Finally
                _isFormatting = False
            End Try

            '' ② フォーカスを離れる時の動作をtry～finallyの内にアクセスする
            _textForLeaving = Me.Text
            ' TextForLeaved is recorded in the Finally, so it is set even if a Leave handler
            ' throws.
            Try
                '' ベース処理の実行
                MyBase.OnLeave(e)
            Finally
                _textForLeaved = Me.Text
            End Try
        End Sub

#End Region

#Region "非公開メソッド（内部動作用）"

        ''' <summary>
        ''' Textの値が変更された時のMaxLength制御
        ''' </summary>
        ''' <returns>True:文字数制限に引っかかった時(文字列を編集する)</returns>
        ''' <remarks>KeyPressだけの制約では貼り付けなどが入れられてしまうため</remarks>
        Private Function MaxLengthTextChanged() As Boolean
            ' Without Shift_JIS counting, the base TextBox's character-based MaxLength is the only
            ' limit on changed text.
            If _isMaxLengthSJis = False Then Return False

            '' MaxLenghtを超えている場合の処理
            Dim byteLength As Integer = SharedString.GetByteCount(MyBase.Text)
            ' Pasted or assigned text can exceed the byte limit even though key presses are
            ' filtered. MaxLength here is MyBase.MaxLength, which holds the editing width set by
            ' AutoFormatEnter while the box has focus.
            If byteLength > MaxLength Then

                '' maxlengthでSJIS上全角が割れる場合は分割する
                '' カーソル移動を保持
                Dim tmpSelectionStart As Integer = Me.SelectionStart

                ' Assigning MyBase.Text raises TextChanged again, so this method re-enters with
                ' the shortened text.
                MyBase.Text = SharedString.ByteSubString(MyBase.Text, MaxLength)

                '' カーソル位置の復元
                If 0 <= tmpSelectionStart And tmpSelectionStart <= MaxLength Then
                    ' The caret is put back where it was, or at MaxLength when it lay past that
                    ' limit, since replacing the text resets the caret.
                    Me.SelectionStart = tmpSelectionStart
                Else
                    Me.SelectionStart = MaxLength
                End If

                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Textの値が変更された時のAutoCast制御
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AutoCastTextChanged()
            '' isAutoCastがfalseなら処理を行わない
            If _isAutoCast = False Then
                Exit Sub
            End If

            '' textを取得
            Dim text2 As String = MyBase.Text

            '' キャスト処理を行う
            Select Case _errorCheckType
                ' Number and Numeric types, and None, are not converted.
                Case ErrorCheckTypeList.None, ErrorCheckTypeList.Number, _
                 ErrorCheckTypeList.Numeric
                    '' キャストなし
                Case ErrorCheckTypeList.NarrowChar
                    '' 半角
                    text2 = StrConv(text2, VbStrConv.Narrow)
                    Exit Select
                Case ErrorCheckTypeList.WideChar
                    '' 全角
                    text2 = StrConv(text2, VbStrConv.Wide)
                    Exit Select
                ' The nested StrConv calls narrow first and then change case, so a full-width 'ＡＢ'
                ' becomes 'ab' here and 'AB' under UpperNarrowChar.
                Case ErrorCheckTypeList.LowerNarrowChar
                    '' 半角かつ小文字
                    text2 = StrConv(StrConv(text2, VbStrConv.Narrow), VbStrConv.Lowercase)
                    Exit Select
                Case ErrorCheckTypeList.UpperNarrowChar
                    '' 半角かつ大文字
                    text2 = StrConv(StrConv(text2, VbStrConv.Narrow), VbStrConv.Uppercase)
                    Exit Select
            End Select

            '' -- 更新された場合は位置を保持しながら更新
            If MyBase.Text = text2 Then Exit Sub

            ' The comparison above ends the recursion: the rewrite below raises TextChanged again,
            ' but the converted text then equals its own conversion and the method returns.
            Dim tmpSelectionStart As Integer = Me.SelectionStart

            '' キャスト後の文字を設定
            MyBase.Text = text2

            '' カーソル位置の復元
            If 0 <= tmpSelectionStart And tmpSelectionStart <= MaxLength Then
                Me.SelectionStart = tmpSelectionStart
            Else
                Me.SelectionStart = MaxLength
            End If
        End Sub

        ''' <summary>
        ''' KeyPress時の整合性チェック
        ''' </summary>
        ''' <param name="e"></param>
        ''' <returns>キーコードチェックで許容されないキーがあった場合true</returns>
        ''' <remarks></remarks>
        Private Function ErrorCheckKeyPress(ByVal e As KeyPressEventArgs) As Boolean

            '' 整合性チェックなしなら終了
            If _errorCheckType = ErrorCheckTypeList.None Then Return False

            '' システムキーはスルー
            If SharedControl.IsKeyPressSystemKey(e) = True Then Return False

            '' 通常チェック対象キー
            Dim tmpC As Char = e.KeyChar
            ' Checks work on the single typed character converted to a one-character string.
            Dim tmpS As String = tmpC.ToString

            Select Case _errorCheckType
                Case ErrorCheckTypeList.Number
                    '' キーコードチェック
                    If SharedCheck.IsNumber(tmpS) = False Then
                        Return True
                    End If
                ' Only single-key rules apply here; a second '.' or a '-' in the middle is not
                ' rejected by this filter and is left to SharedCheck.IsNumeric in MyErrorCheck on
                ' the whole value.
                Case ErrorCheckTypeList.Numeric
                    '' キーコードチェック
                    If Regex.IsMatch(tmpS, "^[0-9]$") = True Then
                        '' OK:数字
                    ElseIf _isNumericMinus = True AndAlso tmpS = "-" Then
                        '' OK:マイナス入力可
                    ElseIf _maxNumericSyosu > 0 AndAlso tmpS = "." Then
                        '' OK:小数点あり
                    Else
                        Return True
                    End If
                Case ErrorCheckTypeList.NarrowChar
                    ' With IsAutoCast the converted form is what must pass the check, so a
                    ' full-width letter is accepted and entered as its half-width form.
                    Dim tmpTo As String = tmpS
                    If _isAutoCast = True Then
                        tmpTo = StrConv(tmpS, VbStrConv.Narrow)
                    End If
                    If SharedCheck.IsNarrowChar(tmpTo) = False Then Return True

                    '' 変換によるキャストが発生した時にはKeyCharの更新を行なう
                    If tmpS <> tmpTo AndAlso tmpTo.Length = 1 Then
                        ' KeyChar is replaced only when the conversion yields exactly one
                        ' character; when it yields more, the original key is inserted and
                        ' AutoCastTextChanged then converts the whole text.
                        e.KeyChar = Char.Parse(tmpTo)
                    End If
                Case ErrorCheckTypeList.WideChar
                    Dim tmpTo As String = tmpS
                    If _isAutoCast = True Then
                        tmpTo = StrConv(tmpS, VbStrConv.Wide)
                    End If
                    If SharedCheck.IsWideChar(tmpTo) = False Then Return True

                    '' 変換によるキャストが発生した時にはKeyCharの更新を行なう
                    If tmpS <> tmpTo Then
                        ' The typed character is replaced by its full-width form when the
                        ' conversion changed it.
                        e.KeyChar = Char.Parse(tmpTo)
                    End If
                Case ErrorCheckTypeList.LowerNarrowChar
                    Dim tmpTo As String = tmpS
                    If _isAutoCast = True Then
                        tmpTo = StrConv(StrConv(tmpS, VbStrConv.Narrow), VbStrConv.Lowercase)
                    End If
                    ' Or evaluates both tests; the key is rejected when either the width or the
                    ' case test fails.
                    If SharedCheck.IsNarrowChar(tmpTo) = False Or SharedCheck.IsLowerChar(tmpTo) = False Then
                        Return True
                    End If
                    '' 変換によるキャストが発生した時にはKeyCharの更新を行なう
                    If tmpS <> tmpTo AndAlso tmpTo.Length = 1 Then
                        e.KeyChar = Char.Parse(tmpTo)
                    End If
                Case ErrorCheckTypeList.UpperNarrowChar
                    Dim tmpTo As String = tmpS
                    If _isAutoCast = True Then
                        tmpTo = StrConv(StrConv(tmpS, VbStrConv.Narrow), VbStrConv.Uppercase)
                    End If
                    If SharedCheck.IsNarrowChar(tmpTo) = False Or SharedCheck.IsUpperChar(tmpTo) = False Then
                        Return True
                    End If
                    '' 変換によるキャストが発生した時にはKeyCharの更新を行なう
                    If tmpS <> tmpTo AndAlso tmpTo.Length = 1 Then
                        e.KeyChar = Char.Parse(tmpTo)
                    End If
                    '' ---
                Case ErrorCheckTypeList.DateYYYYMMDD, _
                        ErrorCheckTypeList.DateYYYYMM, _
                        ErrorCheckTypeList.DateYYMMDD, _
                        ErrorCheckTypeList.DateMMDD
                    Dim tmpTo As String = tmpS.Replace("/", "")
                    ' For the date types each typed key must pass SharedCheck.IsNumber on the
                    ' original character.
                    If SharedCheck.IsNumber(tmpS) = False Then
                        Return True
                    End If
                Case Else
                    '' --- その他は制限なし
            End Select

            '' --- 正常終了
            Return False
        End Function

        ''' <summary>
        ''' 独自の制約を判定する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MyErrorCheck() As Boolean
            '' --- チェック対象データの取得
            '' ErrorCheckType＝None時に値を設定するため別の場所に設定
            Dim srcS As String = Me.Text

            '' --- 必須チェック
            If _isMustInput = True AndAlso srcS.Length = 0 Then
                ' A required empty value is reported before any type check.
                SetErrorItem(MyForm.MyErrMessage.ErrMsgMustInput)
                Return False
            End If

            '' 以降は未入力なら常にOK
            If srcS.Length = 0 Then
                ' An empty value skips every later check, including range, minimum length and
                ' ControlRangeCheckTarget.
                Return True
            End If

            '' --- エラーチェックの種別に対するメソッドを呼び出す
            Select Case _errorCheckType
                Case ErrorCheckTypeList.Number
                    ' With the ZipCode format the getter returns the formatted code, so ZipUnF
                    ' removes the format before the digit check.
                    If _isAutoFormat = AutoFormatList.ZipCode Then
                        srcS = SharedFormat.ZipUnF(srcS)
                    End If
                    If SharedCheck.IsNumber(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgNumberOnly)
                        Return False
                    End If
                Case ErrorCheckTypeList.Numeric
                    '' IsNumericメソッドを使用
                    '' isNumericMinusの設定によりマイナスへの対応を行う
                    '' maxNumericSeisuにより入力可能桁数を設定
                    '' maxNumericSyosuにより小数点以下を設定
                    If SharedCheck.IsNumeric(srcS, _isNumericMinus, _maxNumericSeisu, _maxNumericSyosu) = False Then
                        ' The template placeholders take the integer-digit limit, the
                        ' decimal-digit limit and whether a minus is allowed; limits 5 and 2
                        ' without minus fill $param1$ with 5, $param2$ with 2 and $param3$ with
                        ' 入力不可.
                        Dim msg As String = MyForm.MyErrMessage.ErrMsgNumericOnly
                        msg = msg.Replace("$param1$", _maxNumericSeisu.ToString)
                        msg = msg.Replace("$param2$", _maxNumericSyosu.ToString)
                        If _isNumericMinus = True Then
                            msg = msg.Replace("$param3$", "入力可能")
                        Else
                            msg = msg.Replace("$param3$", "入力不可")
                        End If
                        SetErrorItem(msg)
                        Return False
                    End If
                Case ErrorCheckTypeList.NarrowChar
                    If SharedCheck.IsNarrowChar(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgNarrowCharOnly)
                        Return False
                    End If
                Case ErrorCheckTypeList.WideChar
                    If SharedCheck.IsWideChar(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgWideCharOnly)
                        Return False
                    End If
                Case ErrorCheckTypeList.LowerNarrowChar
                    If SharedCheck.IsNarrowChar(srcS) = False _
                        Or SharedCheck.IsLowerChar(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgLowerNarrowCharOnly)
                        Return False
                    End If
                Case ErrorCheckTypeList.UpperNarrowChar
                    If SharedCheck.IsNarrowChar(srcS) = False _
                        Or SharedCheck.IsUpperChar(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgUpperNarrowCharOnly)
                        Return False
                    End If
                Case ErrorCheckTypeList.DateYYYYMMDD
                    ' The date checks run on the getter's value, which for the date auto formats
                    ' is the formatted text after any shortcut completion.
                    If SharedCheck.IsLongDateF(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgNoDateYYYYMMDD)
                        Return False
                    End If
                Case ErrorCheckTypeList.DateYYYYMM
                    If SharedCheck.IsShortDateF(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgNoDateYYYYMM)
                        Return False
                    End If
                Case ErrorCheckTypeList.DateYYMMDD
                    ' The pattern accepts YY/MM/DD with month 01 to 12 and day 01 to 31 as digits:
                    ' '09/12/25' passes, '09/13/01' and '0912/25' fail.
                    If Regex.IsMatch(srcS, "^[0-9][0-9]/(0[1-9]" _
                                   & "|10|11|12)/(31|[123]0" _
                                   & "|[012][1-9])$") = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgNoDateYYMMDD)
                        Return False
                    End If
                Case ErrorCheckTypeList.DateMMDD
                    ' Same month and day rules as the YY/MM/DD pattern, without a year: '12/25'
                    ' passes, '13/01' fails.
                    If Regex.IsMatch(srcS, "^(0[1-9]" _
                                   & "|10|11|12)/(31|[123]0" _
                                   & "|[012][1-9])$") = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgNoDateMMDD)
                        Return False
                    End If
                ' The path checks read the file system when they run, so the same text can pass at
                ' one time and fail at another.
                Case ErrorCheckTypeList.FilePath
                    '' ファイルが存在するか確認
                    If SharedCheck.IsFilePath(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgFileExists)
                        Return False
                    End If
                Case ErrorCheckTypeList.SaveFilePath
                    '' ファイルの親ディレクトリが存在するか確認
                    If SharedCheck.IsDirectoryPathWithFile(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgDirExists)
                        Return False
                    End If
                Case ErrorCheckTypeList.DirectoryPath
                    '' ディレクトリの存在チェック
                    If SharedCheck.IsDirectoryPath(srcS) = False Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgDirExists)
                        Return False
                    End If
                Case Else
                    '' --- その他はチェックなし
            End Select

            '' --- 範囲チェック
            If RangeErrorCheck(srcS) = False Then
                '' 範囲制約に抵触した場合
                '' 制約説明文を組み立てる
                Dim wRangeCheckType As String = ""
                Dim wRangeCheckType2 As String = ""

                ' The two words describe the lower and upper rules of RangeCheckType and are
                ' placed into the message template.
                Select Case _rangeCheckType
                    Case RangeCheckTypeList.OverToUnder
                        wRangeCheckType = "以上"
                        wRangeCheckType2 = "以下"
                    Case RangeCheckTypeList.OverToDown
                        wRangeCheckType = "以上"
                        wRangeCheckType2 = "未満"
                    Case RangeCheckTypeList.UpToUnder
                        wRangeCheckType = "より上"
                        wRangeCheckType2 = "以下"
                    Case RangeCheckTypeList.UpToDown
                        wRangeCheckType = "より上"
                        wRangeCheckType2 = "未満"
                End Select

                Dim errMsg = ""
                ' ErrMsgRangeW takes both bounds and both words; ErrMsgRangeS takes one bound and
                ' its word, so a lone RangeMaxValue of 100 with OverToDown fills $param1$ with 100
                ' and $param2$ with 未満.
                If _rangeMinValue.Length <> 0 AndAlso _rangeMaxValue.Length <> 0 Then
                    '' 両方設定されていれば「から」で組み立てる
                    errMsg = MyForm.MyErrMessage.ErrMsgRangeW
                    errMsg = errMsg.Replace("$param1$", _rangeMinValue)
                    errMsg = errMsg.Replace("$param2$", wRangeCheckType)
                    errMsg = errMsg.Replace("$param3$", _rangeMaxValue)
                    errMsg = errMsg.Replace("$param4$", wRangeCheckType2)
                ElseIf _rangeMinValue.Length <> 0 AndAlso _rangeMaxValue.Length = 0 Then
                    '' MinValueのみ設定
                    errMsg = MyForm.MyErrMessage.ErrMsgRangeS
                    errMsg = errMsg.Replace("$param1$", _rangeMinValue)
                    errMsg = errMsg.Replace("$param2$", wRangeCheckType)
                ElseIf _rangeMinValue.Length = 0 AndAlso _rangeMaxValue.Length <> 0 Then
                    '' MaxValueのみ設定
                    errMsg = MyForm.MyErrMessage.ErrMsgRangeS
                    errMsg = errMsg.Replace("$param1$", _rangeMaxValue)
                    errMsg = errMsg.Replace("$param2$", wRangeCheckType2)
                End If
                SetErrorItem(errMsg)
                Return False
            End If

            '' --- 最小入力桁数
            If MinLength > 0 Then
                Dim errMsg = ""
                Dim lengthName As String = ""
                Dim itemLength As Integer = srcS.Length
                ' The upper bound is the editing width from GetEditMaxLength; with no auto format
                ' it is MyBase.MaxLength.
                Dim maxItemLength As Integer = GetEditMaxLength()

                ' With Shift_JIS counting the length is the byte count from
                ' SharedString.GetByteCount and the message gets a ' Byte' suffix. MinLength 3
                ' with an upper bound of 10 accepts counts from 3 to 10.
                If IsMaxLengthSJis = True Then
                    itemLength = SharedString.GetByteCount(srcS)
                    lengthName = " Byte"
                End If
                If MinLength <= itemLength And itemLength <= maxItemLength Then
                Else
                    ' When the minimum equals the maximum, the single-value message names the one
                    ' length required.
                    If MinLength = maxItemLength Then
                        errMsg = MyForm.MyErrMessage.ErrMsgLengthRangeS
                        errMsg = errMsg.Replace("$param1$", MinLength.ToString & lengthName)
                    Else
                        errMsg = MyForm.MyErrMessage.ErrMsgLengthRangeW
                        errMsg = errMsg.Replace("$param1$", MinLength.ToString & lengthName)
                        errMsg = errMsg.Replace("$param2$", maxItemLength.ToString & lengthName)
                    End If
                    SetErrorItem(errMsg)
                    Return False
                End If
            End If

            '' --- コントロール範囲チェック
            If ControlRangeCheckTarget IsNot Nothing Then
                ' The cross-control check runs only when both this box and the target box hold
                ' text.
                If ControlRangeCheckTarget.Text.Length > 0 AndAlso srcS.Length > 0 Then

                    Dim errFlg As Boolean = False

                    '' ErrorCheckTypeがNumericなら数値評価する
                    If ErrorCheckType = ErrorCheckTypeList.Numeric Then
                        Dim numTo As Decimal = 0
                        Dim numFrom As Decimal = 0
                        ' If either text fails to parse as Decimal, no error is set for this
                        ' check.
                        If Decimal.TryParse(ControlRangeCheckTarget.Text, numTo) = True _
                            AndAlso Decimal.TryParse(srcS, numFrom) = True Then
                            '' 数値比較
                            If numTo > numFrom Then
                                errFlg = True
                            End If
                        End If
                    Else
                        '' 文字列比較
                        If ControlRangeCheckTarget.Text > srcS Then
                            errFlg = True
                        End If
                    End If

                    If errFlg = True Then
                        Dim errMsg = ""
                        errMsg = MyForm.MyErrMessage.ErrMsgControlRange
                        ' The message names come from each control's ControlSetting.ViewItemName.
                        errMsg = errMsg.Replace("$param1$", ControlRangeCheckTarget.ControlSetting.ViewItemName)
                        errMsg = errMsg.Replace("$param2$", ControlSetting.ViewItemName)
                        SetErrorItem(errMsg)
                        Return False
                    End If
                End If
            End If

            '' OK
            Return True
        End Function

        ''' <summary>
        ''' 範囲エラーチェック
        ''' </summary>
        ''' <param name="src">string変換されたチェック対象の値</param>
        ''' <returns>True:制約OK，False:制約NG</returns>
        ''' <remarks></remarks>
        Private Function RangeErrorCheck(ByVal src As String) As Boolean
            ' With neither bound set there is no range rule and every value passes.
            If _rangeMinValue.Length = 0 AndAlso _rangeMaxValue.Length = 0 Then Return True

            '' ErrorCheckTypeがNumericなら数値評価する
            If _errorCheckType = ErrorCheckTypeList.Numeric Then
                Dim tgtFrom As Decimal = 0
                ' An empty bound stays 0 but is never compared, because the branches below test
                ' which bounds were set.
                If _rangeMinValue.Length <> 0 Then tgtFrom = Decimal.Parse(_rangeMinValue)
                Dim tgtTo As Decimal = 0
                If _rangeMaxValue.Length <> 0 Then tgtTo = Decimal.Parse(_rangeMaxValue)
                ' src must parse as Decimal; with the Numeric auto format the getter has already
                ' removed the commas.
                Dim target As Decimal = Decimal.Parse(src)

                ' Bounds 1 and 10 with UpToDown: a target of 1 fails, 5 passes and 10 fails.
                If _rangeMinValue.Length <> 0 And _rangeMaxValue.Length <> 0 Then
                    '' 両方指定あり
                    Select Case _rangeCheckType
                        Case RangeCheckTypeList.OverToUnder
                            If tgtFrom <= target And target <= tgtTo Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.OverToDown
                            If tgtFrom <= target And target < tgtTo Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.UpToUnder
                            If tgtFrom < target And target <= tgtTo Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.UpToDown
                            If tgtFrom < target And target < tgtTo Then
                            Else : Return False
                            End If
                    End Select
                ElseIf _rangeMinValue.Length <> 0 And _rangeMaxValue.Length = 0 Then
                    '' Minのみ指定
                    Select Case _rangeCheckType
                        ' With only a minimum, the OverTo types accept a value equal to it and the
                        ' UpTo types do not.
                        Case RangeCheckTypeList.OverToUnder, RangeCheckTypeList.OverToDown
                            If tgtFrom <= target Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.UpToUnder, RangeCheckTypeList.UpToDown
                            If tgtFrom < target Then
                            Else : Return False
                            End If
                    End Select
                ElseIf _rangeMinValue.Length = 0 And _rangeMaxValue.Length <> 0 Then
                    '' Maxのみ指定
                    Select Case _rangeCheckType
                        Case RangeCheckTypeList.OverToUnder, RangeCheckTypeList.UpToUnder
                            If target <= tgtTo Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.OverToDown, RangeCheckTypeList.UpToDown
                            If target < tgtTo Then
                            Else : Return False
                            End If
                    End Select
                End If

            Else
                '' デフォルト値設定
                Dim tgtFrom As String = _rangeMinValue
                ' Non-numeric types compare strings with VB's operators character by character, so
                ' bounds '100' and '200' accept '1500' because it sorts between them.
                Dim tgtTo As String = _rangeMaxValue
                Dim target As String = src

                If _rangeMinValue.Length <> 0 And _rangeMaxValue.Length <> 0 Then
                    '' 両方指定あり
                    Select Case _rangeCheckType
                        Case RangeCheckTypeList.OverToUnder
                            If tgtFrom <= target And target <= tgtTo Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.OverToDown
                            If tgtFrom <= target And target < tgtTo Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.UpToUnder
                            If tgtFrom < target And target <= tgtTo Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.UpToDown
                            If tgtFrom < target And target < tgtTo Then
                            Else : Return False
                            End If
                    End Select
                ElseIf _rangeMinValue.Length <> 0 And _rangeMaxValue.Length = 0 Then
                    '' Minのみ指定
                    Select Case _rangeCheckType
                        Case RangeCheckTypeList.OverToUnder, RangeCheckTypeList.OverToDown
                            If tgtFrom <= target Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.UpToUnder, RangeCheckTypeList.UpToDown
                            If tgtFrom < target Then
                            Else : Return False
                            End If
                    End Select
                ElseIf _rangeMinValue.Length = 0 And _rangeMaxValue.Length <> 0 Then
                    '' Maxのみ指定
                    Select Case _rangeCheckType
                        Case RangeCheckTypeList.OverToUnder, RangeCheckTypeList.UpToUnder
                            If target <= tgtTo Then
                            Else : Return False
                            End If
                        Case RangeCheckTypeList.OverToDown, RangeCheckTypeList.UpToDown
                            If target < tgtTo Then
                            Else : Return False
                            End If
                    End Select
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' オーナーフォームを取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MyForm() As FormExBase
            ' Error display, messages and value storage all go through this call; FindForm's
            ' result is cast to FormExBase, so those paths need the box to sit on such a form.
            Return CType(Me.FindForm, FormExBase)
        End Function

        ''' <summary>
        ''' エラー項目に値を設定する
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetErrorItem(ByVal errMsg As String)
            '' エラー情報の設定(コントロール直下＞エラープロバイダー)
            _errorInfo.AddError(errMsg)
            '' エラーメッセージの設定
            MyForm.MyErrProvider.SetError(Me, _errorInfo.Item("" & vbCrLf), ErrorProviderSetting)
        End Sub
#Region "Enterキー押下後に行う動作を設定する"
        ''' <summary>
        ''' Enter後に行う動作の開始処理を行う
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub EnterKeyWaitActionStart()
            Select Case _enterKeyWaitAction
                Case EnterKeyWaitActions.WaitCursor
                    ' The cursor is set on the top-level control, so the whole window shows it;
                    ' the end call resets it to Default, not to a cursor set earlier.
                    Me.TopLevelControl.Cursor = Cursors.WaitCursor
            End Select
        End Sub

        ''' <summary>
        ''' Enter後に行う動作の終了処理を行う
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub EnterKeyWaitActionEnd()
            Select Case _enterKeyWaitAction
                Case EnterKeyWaitActions.WaitCursor
                    Me.TopLevelControl.Cursor = Cursors.Default
            End Select
        End Sub
#End Region

#Region "フォーカスアウト時にフォーマットを適用する"

        ''' <summary>
        ''' Textプロパティ取得時に設定されているフォーマットの取得を行う
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function AutoFormatGetText() As String
            If IsAutoFormat = AutoFormatList.None Then
                Return MyBase.Text
            End If

            '' フォーマットの取得
            Select Case IsAutoFormat
                Case AutoFormatList.PadZero
                    '' 入力した値が数値なら先頭に「0」を補完する
                    If SharedCheck.IsNumber(MyBase.Text) = False Then Return MyBase.Text
                    ' PadLeft pads to the current MyBase.MaxLength, which is the editing width
                    ' while focused; '123' with MaxLength 5 reads as '00123', and text already
                    ' that long is returned unchanged.
                    Return MyBase.Text.PadLeft(MyBase.MaxLength, "0"c)
                ' Only commas are removed, so '1,234.50' reads as '1234.50'.
                Case AutoFormatList.Numeric
                    '' 「,」を除去
                    Return MyBase.Text.Replace(",", "")
                Case AutoFormatList.ZipCode
                    '' --- 郵便番号は表示時点でフォーマットを組み込み
                    Return SharedFormat.ZipF(MyBase.Text)
                Case AutoFormatList.DateYYYYMMDD
                    '' --- 日付（西暦／月／日）
                    Dim result As String = MyBase.Text
                    ' Shortcut entry takes today's yyyyMMdd, keeps its first 6 or 4 characters and
                    ' appends the input, so '01' becomes day 01 of this month and '0315' becomes
                    ' March 15 of this year, before DateYmdF formats it.
                    If result.Length = 2 OrElse result.Length = 4 Then
                        '' ショートカット入力を許可しているなら日付を補完する
                        If IsShortCutInput = True Then
                            result = Now.ToString("yyyyMMdd").Substring(0, 8 - result.Length) & result
                        End If
                    End If
                    Return SharedFormat.DateYmdF(result)
                Case AutoFormatList.DateYYYYMM
                    ''  --- 日付（西暦／月）
                    Dim result As String = MyBase.Text
                    ' Two digits are taken as the month of the current year: today's yyyy followed
                    ' by '07' gives yyyy07.
                    If result.Length = 2 AndAlso IsShortCutInput = True Then
                        result = Now.ToString("yyyy") & result
                    End If
                    Return SharedFormat.DateYmF(result)
                Case AutoFormatList.DateYYMMDD
                    '' --- 日付（年／月／日）
                    Dim result As String = MyBase.Text
                    If result.Length = 2 OrElse result.Length = 4 Then
                        '' ショートカット入力を許可しているなら日付を補完する
                        If IsShortCutInput = True Then
                            ' Same completion as the yyyyMMdd case but on yyMMdd: 2 digits keep
                            ' this year and month, 4 digits keep this year.
                            result = Now.ToString("yyMMdd").Substring(0, 6 - result.Length) & result
                        End If
                    End If
                    Return SharedFormat.OriginalF(result, "@@/@@/@@")
                Case AutoFormatList.DateMMDD
                    '' --- 日付（月／日）
                    Dim result As String = MyBase.Text
                    If result.Length = 2 AndAlso IsShortCutInput = True Then
                        ' Two digits are taken as the day in the current month.
                        result = Now.ToString("MM") & result
                    End If
                    Return SharedFormat.OriginalF(result, "@@/@@")
                Case AutoFormatList.UserFormat
                    '' --- 独自形式
                    Dim ev As New UserFormatGetTextEventArgs(MyBase.Text)
                    ' The value read is whatever TextValue holds after the UserFormatGetText
                    ' handlers run.
                    RaiseEvent UserFormatGetText(Me, ev)
                    Return ev.TextValue
                Case Else
                    '' --- その他は処理なし（文字列をそのまま返却）
                    Return MyBase.Text
            End Select
        End Function

        ''' <summary>
        ''' Textプロパティへの値設定処理を行う
        ''' </summary>
        ''' <param name="value"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function AutoFormatSetText(ByVal value As String) As String
            '' null は空文字に変換する
            If value Is Nothing Then value = ""

            If IsAutoFormat = AutoFormatList.None Then
                Return value
            End If

            '' フォーマットの設定
            Select Case IsAutoFormat
                Case AutoFormatList.PadZero
                    '' 数値なら先頭に「0」を補完する
                    If SharedCheck.IsNumber(value) = False Then Return value
                    ' Non-numeric text is stored as given; numeric text is padded to the current
                    ' MyBase.MaxLength.
                    Return value.PadLeft(MyBase.MaxLength, "0"c)
                Case AutoFormatList.Numeric
                    '' 数値なら「,」をセット
                    '' 対象の数値を文字列変換してチェック
                    Dim maxSeisu As Integer = Me.MaxLength
                    ' Without an integer-digit limit the current MaxLength is used as the limit; a
                    ' minus sign is accepted here regardless of IsNumericMinus.
                    If MaxNumericSeisu <> 0 Then maxSeisu = MaxNumericSeisu
                    If SharedCheck.IsNumeric(value, True, maxSeisu, MaxNumericSyosu) = False Then
                        Return value
                    End If
                    ' The mask groups thousands and fixes the decimals: with MaxNumericSyosu 2 the
                    ' mask is #,##0.00 and '1234.5' is stored as '1,234.50'.
                    Dim MaskS As String = "#,##0"
                    If MaxNumericSyosu > 0 Then
                        MaskS += "." & "".PadLeft(MaxNumericSyosu, "0"c)
                    End If
                    Return Convert.ToDecimal(value).ToString(MaskS)
                Case AutoFormatList.ZipCode
                    '' --- 郵便番号
                    Dim iseinando As Boolean = False
                    ' The box counts as being edited when the form's active control has this
                    ' control's Name; the value is then stored unformatted, otherwise formatted,
                    ' matching what OnEnter and OnLeave would show.
                    If Me.FindForm IsNot Nothing Then
                        If Me.FindForm.ActiveControl IsNot Nothing Then
                            If Me.FindForm.ActiveControl.Name = Me.Name Then iseinando = True
                        End If
                    End If
                    If iseinando = True Then
                        Return SharedFormat.ZipUnF(value)
                    Else
                        Return SharedFormat.ZipF(value)
                    End If
                Case AutoFormatList.DateYYYYMMDD
                    '' --- 日付（西暦／月／日）
                    Dim iseinando As Boolean = False
                    ' Same focus test as ZipCode: while editing DateYmdUnF is applied, otherwise
                    ' DateYmdF.
                    If Me.FindForm IsNot Nothing Then
                        If Me.FindForm.ActiveControl IsNot Nothing Then
                            If Me.FindForm.ActiveControl.Name = Me.Name Then iseinando = True
                        End If
                    End If
                    If iseinando = True Then
                        Return SharedFormat.DateYmdUnF(value)
                    Else
                        Return SharedFormat.DateYmdF(value)
                    End If
                Case AutoFormatList.DateYYYYMM
                    ''  --- 日付（西暦／月）
                    Dim iseinando As Boolean = False
                    If Me.FindForm IsNot Nothing Then
                        If Me.FindForm.ActiveControl IsNot Nothing Then
                            If Me.FindForm.ActiveControl.Name = Me.Name Then iseinando = True
                        End If
                    End If
                    If iseinando = True Then
                        Return SharedFormat.DateYmUnF(value)
                    Else
                        Return SharedFormat.DateYmF(value)
                    End If
                Case AutoFormatList.DateYYMMDD
                    '' --- 日付（年／月／日）
                    Dim iseinando As Boolean = False
                    If Me.FindForm IsNot Nothing Then
                        If Me.FindForm.ActiveControl IsNot Nothing Then
                            If Me.FindForm.ActiveControl.Name = Me.Name Then iseinando = True
                        End If
                    End If
                    If iseinando = True Then
                        ' While editing, only the slashes are removed, so '09/02/01' is stored as
                        ' '090201'.
                        Return value.Replace("/", "")
                    Else
                        Return SharedFormat.OriginalF(value, "@@/@@/@@")
                    End If
                Case AutoFormatList.DateMMDD
                    '' --- 日付（月／日）
                    Dim iseinando As Boolean = False
                    If Me.FindForm IsNot Nothing Then
                        If Me.FindForm.ActiveControl IsNot Nothing Then
                            If Me.FindForm.ActiveControl.Name = Me.Name Then iseinando = True
                        End If
                    End If
                    If iseinando = True Then
                        Return value.Replace("/", "")
                    Else
                        Return SharedFormat.OriginalF(value, "@@/@@")
                    End If
                Case AutoFormatList.UserFormat
                    '' --- 独自形式
                    Dim result As String = ""
                    Dim isSetText As Boolean = False
                    Dim iseinando As Boolean = False
                    If Me.FindForm IsNot Nothing Then
                        If Me.FindForm.ActiveControl IsNot Nothing Then
                            If Me.FindForm.ActiveControl.Name = Me.Name Then iseinando = True
                        End If
                    End If
                    ' UserFormat chains two events: UserFormatEnter or UserFormatLeave by focus
                    ' state, then UserFormatSetText, which receives that result and isSetText True
                    ' when editing.
                    If iseinando = True Then
                        Dim ev As New UserFormatEnterEventArgs(value)
                        RaiseEvent UserFormatEnter(Me, ev)
                        result = ev.TextValue
                        isSetText = True
                    Else
                        Dim ev As New UserFormatLeaveEventArgs(value)
                        RaiseEvent UserFormatLeave(Me, ev)
                        result = ev.TextValue
                        isSetText = False
                    End If

                    Dim ev2 As New UserFormatSetTextEventArgs(result, isSetText)
                    RaiseEvent UserFormatSetText(Me, ev2)
                    ' The stored text is the TextValue left by the UserFormatSetText handlers.
                    Return ev2.TextValue
                Case Else
                    '' --- その他は処理なし（文字列をそのまま返却）
                    Return value
            End Select
        End Function

        ''' <summary>
        ''' フォーカス取得時にフォーマットを外す
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AutoFormatEnter()

            '' フォーカス取得の時にフォーマットを外す
            Dim beforeText As String = GetAutoFormatEnterValue()
            ' MyBase.Text is written only on a real change, so an unchanged value raises no extra
            ' TextChanged.
            If MyBase.Text <> beforeText Then
                MyBase.Text = beforeText
            End If

            '' 編集時MaxLengthを設定
            Dim editMaxLength As Integer = GetEditMaxLength()
            ' MyBase.MaxLength is set directly so _baseMaxLength keeps the user's value. For
            ' DateYYYYMMDD editing uses 8 and AutoFormatLeave later sets 10; for Numeric with no
            ' digit limit the width kept is whatever MyBase.MaxLength holds, 1000 after an earlier
            ' Leave.
            If editMaxLength <> Me.MaxLength Then
                MyBase.MaxLength = editMaxLength
            End If

        End Sub

        ''' <summary>
        ''' フォーカス喪失時にフォーマットを適用する
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AutoFormatLeave()

            If IsAutoFormat = AutoFormatList.None Then
                '' 処理なし
                Exit Sub
            End If

            '' フォーマットの設定
            Select Case IsAutoFormat

                Case AutoFormatList.PadZero
                    '' 数値なら先頭に「0」を補完する
                    If SharedCheck.IsNumber(MyBase.Text) = False Then Exit Sub
                    MyBase.Text = MyBase.Text.PadLeft(MyBase.MaxLength, "0"c)
                ' MaxLength is widened to 1000 before the comma format is written, so the longer
                ' display text is not cut by MaxLengthTextChanged or the base limit; with
                ' MaxNumericSeisu 0 this 1000 is also the integer-digit limit.
                Case AutoFormatList.Numeric
                    '' 先にMaxLengthを広げる
                    MyBase.MaxLength = 1000
                    '' 数値なら「,」をセット
                    '' 対象の数値を文字列変換してチェック
                    Dim maxSeisu As Integer = Me.MaxLength
                    If MaxNumericSeisu <> 0 Then maxSeisu = MaxNumericSeisu
                    ' Text failing the numeric check is left as typed, while MaxLength stays at
                    ' 1000.
                    If SharedCheck.IsNumeric(MyBase.Text, True, maxSeisu, MaxNumericSyosu) = False Then
                        Exit Sub
                    End If
                    Dim MaskS As String = "#,##0"
                    If MaxNumericSyosu > 0 Then
                        MaskS += "." & "".PadLeft(MaxNumericSyosu, "0"c)
                    End If
                    '' 表示用の３桁カンマを設定
                    MyBase.Text = Convert.ToDecimal(MyBase.Text).ToString(MaskS)
                ' Each fixed format first sets the display width: 8 for zip codes, 10 for
                ' yyyy/MM/dd, 7 for yyyy/MM, 8 for yy/MM/dd and 5 for MM/dd.
                Case AutoFormatList.ZipCode
                    '' --- 郵便番号
                    MyBase.MaxLength = 8
                    MyBase.Text = SharedFormat.ZipF(MyBase.Text)
                Case AutoFormatList.DateYYYYMMDD
                    '' --- 日付（西暦／月／日）
                    MyBase.MaxLength = 10
                    '' ショートカット入力補間キーによる書式変換
                    Dim strConvBefore As String = MyBase.Text
                    ' The completion here matches AutoFormatGetText, so the displayed value and
                    ' the value read back agree.
                    If strConvBefore.Length = 2 OrElse strConvBefore.Length = 4 Then
                        '' ショートカット入力を許可しているなら日付を補完する
                        If IsShortCutInput = True Then
                            strConvBefore = Now.ToString("yyyyMMdd").Substring(0, 8 - strConvBefore.Length) & strConvBefore
                        End If
                    End If
                    MyBase.Text = SharedFormat.DateYmdF(strConvBefore)
                Case AutoFormatList.DateYYYYMM
                    ''  --- 日付（西暦／月）
                    MyBase.MaxLength = 7
                    Dim strConvBefore As String = MyBase.Text
                    If strConvBefore.Length = 2 AndAlso IsShortCutInput = True Then
                        strConvBefore = Now.ToString("yyyy") & strConvBefore
                    End If
                    MyBase.Text = SharedFormat.DateYmF(strConvBefore)
                Case AutoFormatList.DateYYMMDD
                    '' --- 日付（年／月／日）
                    MyBase.MaxLength = 8
                    '' ショートカット入力補間キーによる書式変換
                    Dim strConvBefore As String = MyBase.Text
                    If strConvBefore.Length = 2 OrElse strConvBefore.Length = 4 Then
                        '' ショートカット入力を許可しているなら日付を補完する
                        If IsShortCutInput = True Then
                            strConvBefore = Now.ToString("yyMMdd").Substring(0, 6 - strConvBefore.Length) & strConvBefore
                        End If
                    End If
                    MyBase.Text = SharedFormat.OriginalF(strConvBefore, "@@/@@/@@")
                Case AutoFormatList.DateMMDD
                    '' --- 日付（月／日）
                    MyBase.MaxLength = 5
                    Dim strConvBefore As String = MyBase.Text
                    If strConvBefore.Length = 2 AndAlso IsShortCutInput = True Then
                        strConvBefore = Now.ToString("MM") & strConvBefore
                    End If
                    MyBase.Text = SharedFormat.OriginalF(strConvBefore, "@@/@@")
                ' MaxLength is widened to 32767 and the text becomes whatever UserFormatLeave
                ' handlers return; UserFormatSetText is not raised on this path.
                Case AutoFormatList.UserFormat
                    '' --- 独自
                    MyBase.MaxLength = 32767
                    ' ユーザー設定の書式で値を設定する
                    Dim ev2 As New UserFormatLeaveEventArgs(MyBase.Text)
                    RaiseEvent UserFormatLeave(Me, ev2)
                    MyBase.Text = ev2.TextValue
                Case Else
                    '' --- その他は処理なし
            End Select
        End Sub

        ''' <summary>
        ''' フォーカスを得た時に戻す先の値を取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetAutoFormatEnterValue() As String
            If IsAutoFormat = AutoFormatList.None Then
                Return MyBase.Text
            End If

            Select Case IsAutoFormat
                ' The last character is kept even when it is 0: '00000' edits as '0' and '01230'
                ' edits as '1230'.
                Case AutoFormatList.PadZero
                    '' 数値なら「0」を除去して表示
                    If SharedCheck.IsNumber(MyBase.Text) = False Then Return MyBase.Text

                    '' 1文字なら処理なし
                    If MyBase.Text.Length <= 1 Then Return MyBase.Text

                    '' 2文字以上なら検査桁は処理しない
                    Return MyBase.Text.Substring(0, MyBase.Text.Length - 1).TrimStart(New Char() {"0"c}) _
                                & MyBase.Text.Substring(MyBase.Text.Length - 1)
                Case AutoFormatList.Numeric
                    '' 数値なら「,」を除去して表示
                    Return MyBase.Text.Replace(",", "")
                Case AutoFormatList.ZipCode
                    '' --- 郵便番号
                    Return SharedFormat.ZipUnF(MyBase.Text)
                Case AutoFormatList.DateYYYYMMDD
                    '' --- 日付（西暦／月／日）
                    Return SharedFormat.DateYmdUnF(MyBase.Text)
                Case AutoFormatList.DateYYYYMM
                    ''  --- 日付（西暦／月）
                    Return SharedFormat.DateYmUnF(MyBase.Text)
                ' For yy/MM/dd and MM/dd only the slashes are dropped, so '12/25' edits as '1225'.
                Case AutoFormatList.DateYYMMDD
                    '' --- 日付（年／月／日）
                    Return MyBase.Text.Replace("/", "")
                Case AutoFormatList.DateMMDD
                    '' --- 日付（月／日）
                    Return MyBase.Text.Replace("/", "")
                Case AutoFormatList.UserFormat
                    '' --- 独自形式
                    Dim ev As New UserFormatEnterEventArgs(MyBase.Text)
                    ' The editing text is whatever UserFormatEnter handlers leave in TextValue.
                    RaiseEvent UserFormatEnter(Me, ev)
                    Return ev.TextValue
                Case Else
                    '' --- その他は処理なし（文字列をそのまま返却）
                    Return MyBase.Text
            End Select
        End Function

        ''' <summary>
        ''' 書式設定時のMaxLength（入力時）を行う
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetEditMaxLength() As Integer
            '' IsAutoFormatの状態によりMaxLengthを変更
            Select Case IsAutoFormat
                Case AutoFormatList.PadZero
                    '' --- パディング＝チェック無し
                    Return MyBase.MaxLength
                Case AutoFormatList.Numeric
                    '' --- 数値
                    ' A zero integer-digit limit means no limit, so the current width is kept.
                    If MaxNumericSeisu = 0 Then Return MyBase.MaxLength
                    ' The width is integer digits plus decimals, plus one for the point and one
                    ' for a minus: 5 and 2 with minus allowed give 5 + 2 + 1 + 1 = 9.
                    Dim value As Integer = MaxNumericSeisu
                    value += MaxNumericSyosu
                    If MaxNumericSyosu >= 1 Then value += 1
                    If IsNumericMinus = True Then value += 1

                    Return value
                ' The fixed formats return the digit count without separators: 7 for zip, then 8,
                ' 6, 6 and 4 for the date formats.
                Case AutoFormatList.ZipCode
                    '' --- 郵便番号
                    Return 7
                Case AutoFormatList.DateYYYYMMDD
                    '' --- 日付（西暦／月／日）
                    Return 8
                Case AutoFormatList.DateYYYYMM
                    ''  --- 日付（西暦／月）
                    Return 6
                Case AutoFormatList.DateYYMMDD
                    '' --- 日付（年／月／日）
                    Return 6
                Case AutoFormatList.DateMMDD
                    '' --- 日付（月／日）
                    Return 4
                Case AutoFormatList.UserFormat
                    '' --- 独自形式
                    Dim len As Integer = Me._baseMaxLength
                    If len = 0 Then
                        len = Me.MaxLength
                    End If
                    Return len
                ' No format and PadZero keep the current MyBase.MaxLength.
                Case Else
                    '' --- その他は処理なし
                    Return MyBase.MaxLength
            End Select
        End Function
#End Region

#End Region

    End Class
End Namespace
