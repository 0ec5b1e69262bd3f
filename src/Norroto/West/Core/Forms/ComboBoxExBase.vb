' A Windows Forms combo box extended with keystroke filtering, whole-value validation, automatic
' casing and zero-padding, updates to linked controls, multi-column item drawing, a search dialog
' and saving and restoring its value. Most behaviour hangs off the base overrides: OnKeyPress
' filters characters and, on Enter, validates, pushes the selection to linked controls and moves
' focus. OnEnter and OnLeave switch the text between its editing form and its display form, and
' OnTextChanged trims by bytes and fixes casing. A dictionary from ValueMember values to item
' indexes is rebuilt whenever the data source changes and backs every value lookup. Error display
' and value persistence go through the owning form, which must be a FormExBase.
Imports Norroto.West.Core.Utility
Imports Norroto.West.Core.Errors
Imports Norroto.West.Core.Exceptions
Imports System.Reflection
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.EnumType
Imports System.Text.RegularExpressions
Imports System


Namespace Norroto.West.Core.Forms

    ''' <summary>
    ''' Takes the standard ComboBox toolbox icon; the class keeps all ComboBox behaviour and layers
    ''' its extra steps before or after each base handler it overrides.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
    Public Class ComboBoxExBase
        Inherits System.Windows.Forms.ComboBox
        Implements IInputControl
        Implements IInputError
        Implements IControlClear
        Implements IControlSearch
        Implements IUserModified
        Implements ILinkControl
        Implements IControlValueManagement

        ''' <summary>
        ''' PadZero and PadZeroOnly both left-pad numeric text with "0" up to MaxLength when the
        ''' Text property is read or written and on Leave; only PadZero strips those zeros again on
        ''' Enter. UserFormat hands each conversion to the UserFormat events. DropDownList combos
        ''' are never formatted.
        ''' </summary>
        Public Enum AutoFormatList
            None
            PadZero
            PadZeroOnly
            UserFormat
        End Enum

        ''' <summary>
        ''' Applied only to editable styles, once per key press in AutoCastKeyPress and again over
        ''' the whole text in AutoCastTextChanged.
        ''' </summary>
        Public Enum AutoCastList
            None
            Upper
            Lower
        End Enum

        ''' <summary>
        ''' Read by ControlClear: TopItem selects index 0, or -1 when there are no items; UnSelect
        ''' leaves nothing selected and also empties the text in editable styles; UserSelect assigns
        ''' ClearValue to SelectedValue.
        ''' </summary>
        Public Enum ClearTypeList
            TopItem
            UnSelect
            UserSelect
        End Enum

        ''' <summary>
        ''' Each value drives three places: ErrorCheckKeyPress rejects single typed characters,
        ''' MyErrorCheck validates the whole text of editable styles, and AutoCastTextChanged
        ''' converts character width for the NarrowChar and WideChar variants.
        ''' </summary>
        Public Enum ErrorCheckTypeList

            None
            Number
            Numeric
            NarrowChar
            WideChar
            LowerNarrowChar
            UpperNarrowChar
        End Enum

        ''' <summary>
        ''' MustSelectIndex needs a selected item, MustInputText needs non-empty text, and
        ''' TopIndexError also treats index 0 as no selection. That last rule extends to
        ''' SelectedItemText and to linked controls, which then get their NullValue.
        ''' </summary>
        Public Enum MustInputTypeList

            None
            MustSelectIndex
            MustInputText
            TopIndexError
        End Enum

        ''' <summary>
        ''' WaitCursor switches the top-level control's cursor for the duration of Enter-key
        ''' processing in OnKeyPress; a Finally block puts it back.
        ''' </summary>
        Public Enum EnterKeyWaitActions
            None
            WaitCursor
        End Enum

#Region "イベント定義"
        ''' <summary>
        ''' Raised from this class's Enabled and Visible setters, and only outside design mode.
        ''' </summary>
        Public Event EnabledAnyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ILinkControl.EnabledAnyChanged
        Public Event VisibleAnyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ILinkControl.VisibleAnyChanged
        ''' <summary>
        ''' Handlers can set Cancel, and ErrorCheck then returns True before any built-in check
        ''' runs.
        ''' </summary>
        Public Event ErrorChecking(ByVal sender As Object, ByVal e As ErrorCheckingEventArgs) Implements IInputError.ErrorChecking
        ''' <summary>
        ''' Raised only after the built-in checks pass; any message a handler adds to ErrorMessage
        ''' turns the result into a failure.
        ''' </summary>
        Public Event ErrorChecked(ByVal sender As Object, ByVal e As ErrorCheckedEventArgs) Implements IInputError.ErrorChecked
        ''' <summary>エンターキーが押されたときのイベント</summary>
        Public Event KeyPressEnter(ByVal sender As Object, ByVal e As KeyPressEnterEventArgs) Implements IInputControl.KeyPressEnter
        ''' <summary>
        ''' ControlClearing's Cancel stops the whole clear, including the value restore and the
        ''' ControlCleared event.
        ''' </summary>
        Public Event ControlClearing(ByVal sender As Object, ByVal e As ControlClearingEventArgs) Implements IControlClear.ControlClearing
        Public Event ControlCleared(ByVal sender As Object, ByVal e As ControlClearedEventArgs) Implements IControlClear.ControlCleared
        ''' <summary>
        ''' ControlSearching and ControlSearched are raised only for EasySearch; UserSearch raises
        ''' UserControlSearch instead.
        ''' </summary>
        Public Event ControlSearching(ByVal sender As Object, ByVal e As ControlSearchingEventArgs) Implements IControlSearch.ControlSearching
        Public Event ControlSearched(ByVal sender As Object, ByVal e As ControlSearchedEventArgs) Implements IControlSearch.ControlSearched
        Public Event UserControlSearch(ByVal sender As Object, ByVal e As UserControlSearchEventArgs) Implements IControlSearch.UserControlSearch
        ''' <summary>
        ''' The four UserFormat events are raised only when IsAutoFormat is UserFormat and the style
        ''' is editable; each handler returns its converted text through TextValue.
        ''' </summary>
        Public Event UserFormatGetText(ByVal sender As Object, ByVal e As UserFormatGetTextEventArgs)
        Public Event UserFormatSetText(ByVal sender As Object, ByVal e As UserFormatSetTextEventArgs)
        ''' <summary>
        ''' UserFormatEnter converts display text to editing text and UserFormatLeave does the
        ''' reverse; AutoFormatSetText picks one of them depending on whether this control is the
        ''' form's active control.
        ''' </summary>
        Public Event UserFormatEnter(ByVal sender As Object, ByVal e As UserFormatEnterEventArgs)
        Public Event UserFormatLeave(ByVal sender As Object, ByVal e As UserFormatLeaveEventArgs)
#End Region

#Region "プロパティ定義"

        ''' <summary>コントロール共通で使用する設定です</summary>
        Private _myControlSetting As New InputControlSetting
        ''' <summary>MaxLength値の制御にShiftJIS基準で行う場合はTrue(初期値:True)</summary>
        Private _isMaxLengthSJis As Boolean = True
        ''' <summary>自動書式変換指定</summary>
        Private _isAutoFormat As AutoFormatList = AutoFormatList.None
        ''' <summary>選択項目に応じて連動先コントロールのTextを自動設定する場合の設定内容</summary>
        Private _changeItemLinkSetting As New List(Of ComboChangeItemLinkSetting)
        ''' <summary>自動変換指定</summary>
        Private _autoCast As AutoCastList = AutoCastList.None
        ''' <summary>連動を行うコントロールリスト</summary>
        Private _linkControl As New List(Of LinkControlSetteing)
        ''' <summary>実行するエラーチェック内容</summary>
        Private _errorCheckType As ErrorCheckTypeList = ErrorCheckTypeList.None
        ''' <summary>エラーチェックでマイナスを許可する場合はTrue</summary>
        Private _isNumericMinus As Boolean = False
        ''' <summary>エラーチェックでNumericの場合の整数部許可桁数</summary>
        Private _maxNumericSeisu As Integer = 0
        ''' <summary>エラーチェックでNumericの場合の小数部許可桁数</summary>
        Private _maxNumericSyosu As Integer = 0
        ''' <summary>発生したエラー情報</summary>
        Private _errorInfo As New InputErrorInfo
        ''' <summary>必須入力チェックの動作方法</summary>
        Private _mustInputType As MustInputTypeList = MustInputTypeList.None
        ''' <summary>独自エラープロバイダ設定</summary>
        Private _errorProviderSetting As New InputErrorProviderSetting
        ''' <summary>エラー処理方法(動作など)の設定</summary>
        Private _errorSetting As New InputErrorSetting
        ''' <summary>DropDownListではない場合にコンボのリストと選択した内容が一致していないか</summary>
        Private _unMatchListError As Boolean = True
        ''' <summary>自動でコントロールクリア処理を行う</summary>
        Private _isControlClear As Boolean = True
        ''' <summary>自動でコントロールクリア処理が行われた場合の方法</summary>
        Private _clearTypeList As ClearTypeList = ClearTypeList.TopItem
        ''' <summary>DropDownList時に行をクリアする方法</summary>
        Private _clearKeyDown As Boolean = True
        ''' <summary>ClearType = UserSelect 時に使用する項目</summary>
        Private _clearValue As Object = Nothing
        ''' <summary>マルチカラムとして使用する場合はTrue</summary>
        Private _isMultiColumn As Boolean = False
        ''' <summary>マルチカラムとして使用する場合の設定内容</summary>
        Private _multiColumnSetting1 As New ComboMultiColumnSetting
        ''' <summary>マルチカラムとして使用する場合の設定内容</summary>
        Private _multiColumnSetting2 As New ComboMultiColumnSetting
        ''' <summary>マルチカラムとして使用する場合の設定内容</summary>
        Private _multiColumnSetting3 As New ComboMultiColumnSetting
        ''' <summary>マルチカラムとして使用する場合の設定内容</summary>
        Private _multiColumnSetting4 As New ComboMultiColumnSetting
        ''' <summary>Enterキー押下時のマウスポインタの表示方法と状態など</summary>
        Private _enterKeyWaitAction As EnterKeyWaitActions = EnterKeyWaitActions.None
        ''' <summary>利用者の設定を行った時点の SelectedIndexの内容</summary>
        Private _modifiedValueSelectedIndex As Integer = -1
        ''' <summary>利用者の設定を行った時点の Textの内容</summary>
        Private _modifiedValueText As String = ""
        ''' <summary>MaxLengthの初期値(フォーカス取得時に自動書式変換する場合に一時設定している)を保持(0:未設定)</summary>
        Private _baseMaxLength As Integer = 0

        ''' <summary>
        ''' When True, ErrorCheck stores the value on each of its success paths and ControlClear
        ''' restores it afterwards.
        ''' </summary>
        Private _isControlValueManagement As Boolean = False
        ''' <summary>
        ''' Decides which key the form uses to store the value; with OriginalKey,
        ''' ControlValueOriginalKey supplies it, so several controls can share one stored value.
        ''' </summary>
        Private _controlValueAccessKey As ControlValueAccessKeyList = ControlValueAccessKeyList.UniqueKey
        Private _controlValueOriginalKey As String = ""

        ' ValueMemberがDictionaryにキー：インデックスとして登録されている
        Private _findIndexValueMember As Dictionary(Of Object, Integer) = Nothing

        ''' <summary>
        ''' Set in OnDataSourceChanged only when DataSource is a BindingSource, so that a later
        ''' DataSourceChanged on that BindingSource can rebuild the ValueMember index through the
        ''' WithEvents handler.
        ''' </summary>
        Private WithEvents _myBindindSource As BindingSource = Nothing

        ''' <summary>検索モードを取得／設定します(既定値:)</summary>
        Private _controlSearchMode As ControlSearchModeList = ControlSearchModeList.None
        ''' <summary>検索モードが簡易検索で使用するパラメータ</summary>
        Private _easySearchParams As New EasySearchWindowParams

        ''' <summary>簡易検索実行時コンボのデータソースをそのまま検索に使用する場合に先頭アイテムを除外するか(既定値:false)</summary>
        Private _searchDsRemoveTop As Boolean = False

#Region "ILinkControl実装"
        ''' <summary>
        ''' Content serialization lets the designer persist the entries of the list; the property
        ''' itself cannot be replaced.
        ''' </summary>
        <System.ComponentModel.Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。"), _
        System.ComponentModel.Category("Extend - 動作"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content), _
        System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property LinkControl() As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
            Get
                Return _linkControl
            End Get
        End Property

        ''' <summary>
        ''' Overloads hides the base Enabled by name, so the linked-control event fires only when
        ''' the value is set through this class's type. It fires on every assignment, even when the
        ''' value does not change.
        ''' </summary>
        Public Overloads Property Enabled() As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                MyBase.Enabled = value
                OnEnabledAnyChanged(New EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' Like Enabled, every assignment through this type raises VisibleAnyChanged, whether or
        ''' not the value changed.
        ''' </summary>
        Public Overloads Property Visible() As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(ByVal value As Boolean)
                MyBase.Visible = value
                OnVisibleAnyChanged(New EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' Handlers of EnabledAnyChanged are expected to apply the LinkControl settings; skipping
        ''' design mode keeps them from running while the form is being edited.
        ''' </summary>
        Protected Friend Overloads Sub OnEnabledAnyChanged(ByVal e As System.EventArgs) Implements ILinkControl.OnEnabledAnyChanged
            ' デザインモードでは発生させない
            If MyBase.DesignMode Then
                Exit Sub
            End If
            RaiseEvent EnabledAnyChanged(Me, e)
        End Sub

        Protected Friend Overloads Sub OnVisibleAnyChanged(ByVal e As System.EventArgs) Implements ILinkControl.OnVisibleAnyChanged
            ' デザインモードでは発生させない
            If MyBase.DesignMode Then
                Exit Sub
            End If
            RaiseEvent VisibleAnyChanged(Me, e)
        End Sub
#End Region

        ''' <summary>
        ''' Shared input settings; OnKeyPress reads IsMoveEnterKey from it to decide whether Enter
        ''' moves focus.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 動作"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content), _
        System.ComponentModel.Browsable(True), System.ComponentModel.Description("入力関連のコントロール全般での共通設定を行います。"), _
        System.ComponentModel.DefaultValue(False)> _
        Public ReadOnly Property ControlSetting() As InputControlSetting Implements IInputControl.ControlSetting
            Get
                Return _myControlSetting
            End Get
        End Property

        ''' <summary>
        ''' When True, OnTextChanged cuts text that exceeds MaxLength counted in bytes, and the flag
        ''' is also passed to the key-press length check.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 動作"), _
        System.ComponentModel.Browsable(True), System.ComponentModel.Description("MaxLengthの制御をShift_JISとする場合はTrueを設定してください。"), _
        System.ComponentModel.DefaultValue(True)> _
        Public Property IsMaxLengthSJis() As Boolean
            Get
                Return _isMaxLengthSJis
            End Get
            Set(ByVal value As Boolean)
                _isMaxLengthSJis = value
            End Set
        End Property

        ''' <summary>
        ''' Changes take effect the next time the text is read, written, entered or left; the text
        ''' already shown is not converted at once.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 動作"), _
        System.ComponentModel.Description("設定した内容で自動的に書式を変換して表示やTextプロパティの内容などを取得／設定します。"), _
        System.ComponentModel.Browsable(True), _
         System.ComponentModel.DefaultValue(GetType(AutoFormatList), "None")> _
        Public Property IsAutoFormat() As AutoFormatList
            Get
                Return _isAutoFormat
            End Get
            Set(ByVal value As AutoFormatList)
                _isAutoFormat = value
            End Set
        End Property

        ''' <summary>
        ''' Every entry is applied on selection change, on Leave and on Enter, so a linked control's
        ''' Text follows the current item.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 動作"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("選択内容が変更された場合に連動するコントロールの動作方法を設定します。"), _
                System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property ChangeItemLinkSetting() As List(Of ComboChangeItemLinkSetting)
            Get
                Return _changeItemLinkSetting
            End Get
        End Property

        <System.ComponentModel.Category("Extend - 動作"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("入力内容の自動変換に関する内容を設定します(大文字／小文字など)。"), _
         System.ComponentModel.DefaultValue(GetType(AutoCastList), "None")> _
        Public Property AutoCast() As AutoCastList
            Get
                Return _autoCast
            End Get
            Set(ByVal value As AutoCastList)
                _autoCast = value
            End Set
        End Property

        ''' <summary>
        ''' Key filtering happens for every style, but whole-text validation in MyErrorCheck runs
        ''' only for editable styles.
        ''' </summary>
        <System.ComponentModel.Category("Extend - エラーチェック"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(GetType(ErrorCheckTypeList), "None"), _
        System.ComponentModel.Description("エラーチェックの動作を設定します。設定値の詳しい内容は、" & _
                                          "[ Norroto.West.Core.Forms.ComboBoxExBase.ErrorCheckTypeList ]を参照してください。")> _
        Public Property ErrorCheckType() As ErrorCheckTypeList
            Get
                Return _errorCheckType
            End Get
            Set(ByVal value As ErrorCheckTypeList)
                _errorCheckType = value
            End Set
        End Property

        ''' <summary>
        ''' Allows the "-" key in Numeric mode and is passed to SharedCheck.IsNumeric for the full
        ''' check.
        ''' </summary>
        <System.ComponentModel.Category("Extend - エラーチェック"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("エラーチェックでNumericが選択されている場合にマイナスを許可す場合はTrueを設定します。"), _
        System.ComponentModel.DefaultValue(False)> _
        Public Property IsNumericMinus() As Boolean
            Get
                Return _isNumericMinus
            End Get
            Set(ByVal value As Boolean)
                _isNumericMinus = value
            End Set
        End Property


        ''' <summary>
        ''' Passed to SharedCheck.IsNumeric and substituted for $param1$ in the Numeric error
        ''' message.
        ''' </summary>
        <System.ComponentModel.Category("Extend - エラーチェック"), _
          System.ComponentModel.Browsable(True), _
           System.ComponentModel.Description("エラーチェックでNumericが選択されている場合の許容される整数部の桁数を設定します。"), _
           System.ComponentModel.DefaultValue(0)> _
        Public Property MaxNumericSeisu() As Integer
            Get
                Return _maxNumericSeisu
            End Get
            Set(ByVal value As Integer)
                _maxNumericSeisu = value
            End Set
        End Property

        ''' <summary>
        ''' With 0, the "." key is rejected in Numeric mode; the value also goes to IsNumeric and
        ''' replaces $param2$ in the message.
        ''' </summary>
        <System.ComponentModel.Category("Extend - エラーチェック"), _
          System.ComponentModel.Browsable(True), _
           System.ComponentModel.Description("エラーチェックでNumericが選択されている場合の許容される小数部の桁数を設定します。"), _
           System.ComponentModel.DefaultValue(0)> _
        Public Property MaxNumericSyosu() As Integer
            Get
                Return _maxNumericSyosu
            End Get
            Set(ByVal value As Integer)
                _maxNumericSyosu = value
            End Set
        End Property

        ''' <summary>
        ''' ClearErrorItem replaces the instance at the start of every ErrorCheck and ControlClear,
        ''' so a reference kept from an earlier call stops reflecting new errors.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ErrorInfo() As InputErrorInfo Implements IInputError.ErrorInfo
            Get
                Return Me._errorInfo
            End Get
        End Property

        ''' <summary>
        ''' Checked in MyErrorCheck after the list-match test. With None, an empty DropDownList or
        ''' empty text passes ErrorCheck without running any built-in check.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - エラーチェック"), _
        System.ComponentModel.Description("必須選択チェックを行うかを設定します。必須チェックは、DropDownの設定を確認して" & _
                                          "正しく設定する必要があります。"), _
                              System.ComponentModel.DefaultValue(GetType(MustInputTypeList), "None")> _
        Public Property MustInputType() As MustInputTypeList
            Get
                Return _mustInputType
            End Get
            Set(ByVal value As MustInputTypeList)
                _mustInputType = value
            End Set
        End Property

        <System.ComponentModel.Category("Extend - エラーチェック"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property ErrorProviderSetting() As InputErrorProviderSetting
            Get
                Return Me._errorProviderSetting
            End Get
        End Property
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - エラーチェック"), _
        System.ComponentModel.Description("コントロールで処理するエラー処理(動作など)を指定する場合に設定する内容です。"), _
                System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property ErrorSetting() As InputErrorSetting
            Get
                Return Me._errorSetting
            End Get
        End Property

        ''' <summary>
        ''' In editable styles, non-empty text with SelectedIndex -1 fails with the unmatched-list
        ''' message; empty text passes this test.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - エラーチェック"), _
        System.ComponentModel.Description("DropDonwStyleがDropDownList以外で必須入力としない場合にコンボに" & _
                                          "設定されたリストと一致しなければエラーとする場合はTrueを設定します。"), _
        System.ComponentModel.DefaultValue(True)> _
        Public Property UnMatchListError() As Boolean
            Get
                Return Me._unMatchListError
            End Get
            Set(ByVal value As Boolean)
                Me._unMatchListError = value
            End Set
        End Property

        ''' <summary>
        ''' When False, ControlClear still clears errors, raises both events and restores a saved
        ''' value; it only skips resetting the selection.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - 初期化"), _
        System.ComponentModel.Description("自動でクリア処理を行う場合はTrueを設定します。"), _
        System.ComponentModel.DefaultValue(True)> _
        Public Property IsControlClear() As Boolean Implements IControlClear.IsControlClear
            Get
                Return Me._isControlClear
            End Get
            Set(ByVal value As Boolean)
                Me._isControlClear = value
            End Set
        End Property


        ''' <summary>
        ''' How the selection is reset by ControlClear when IsControlClear is True.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - 初期化"), _
        System.ComponentModel.Description("自動でクリア処理が行われた場合の動作を設定します"), _
         System.ComponentModel.DefaultValue(GetType(ClearTypeList), "TopItem")> _
        Public Property ClearType() As ClearTypeList
            Get
                Return Me._clearTypeList
            End Get
            Set(ByVal value As ClearTypeList)
                Me._clearTypeList = value
            End Set
        End Property

        ''' <summary>
        ''' Compared with KeyData, so only Back or Delete without modifier keys triggers the clear,
        ''' and only for DropDownList.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - 初期化"), _
        System.ComponentModel.Description("DropDownListが選択されている場合にBackSpaceかDeleteキーが押されたタイミングでControlClear" & _
                                          "メソッドを実行し、自動的に内容をクリアする場合はTrueを設定してください"), _
                        System.ComponentModel.DefaultValue(True)> _
        Public Property ClearKeyDown() As Boolean
            Get
                Return Me._clearKeyDown
            End Get
            Set(ByVal value As Boolean)
                Me._clearKeyDown = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden from the property grid, so it is set from code. With ClearType UserSelect it is
        ''' assigned to SelectedValue, so it should equal one of the ValueMember values.
        ''' </summary>
        <System.ComponentModel.Browsable(False), _
        System.ComponentModel.Category("Extend - 初期化"), _
        System.ComponentModel.Description("[ ClearTypeプロパティ = UserSelect ]が選択されており、自動でクリア処理が行われ" & _
                                          "た場合に設定される文字です"), _
                        System.ComponentModel.DefaultValue(GetType(Object), "Nothing")> _
        Public Property ClearValue() As Object
            Get
                Return Me._clearValue
            End Get
            Set(ByVal value As Object)
                Me._clearValue = value
            End Set
        End Property

        ''' <summary>
        ''' DrawMultiColumn returns at once when this is False; OnDrawItem itself fires only in
        ''' owner-draw modes.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - マルチカラム"), _
        System.ComponentModel.Description("マルチカラムを使用する場合はTrueを指定します。このプロパティを使用する場合は、" & _
                                          "[ DrawMode = OwnerDrawFixed ]に設定してください"), _
                        System.ComponentModel.DefaultValue(False)> _
        Public Property IsMultiColumn() As Boolean
            Get
                Return Me._isMultiColumn
            End Get
            Set(ByVal value As Boolean)
                Me._isMultiColumn = value
            End Set
        End Property

        ''' <summary>
        ''' DrawMultiColumn stops at the first setting whose DisplayMember is empty, so columns
        ''' after a gap are never drawn; this is why the settings are filled from 1 upwards.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - マルチカラム"), _
        System.ComponentModel.Description("マルチカラムを使用する場合の設定情報(１)です。１から順に設定してください"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MultiColumnSetting1() As ComboMultiColumnSetting
            Get
                Return Me._multiColumnSetting1
            End Get
        End Property

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - マルチカラム"), _
        System.ComponentModel.Description("マルチカラムを使用する場合の設定情報(２)です。１から順に設定してください"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MultiColumnSetting2() As ComboMultiColumnSetting
            Get
                Return Me._multiColumnSetting2
            End Get
        End Property

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - マルチカラム"), _
        System.ComponentModel.Description("マルチカラムを使用する場合の設定情報(３)です。１から順に設定してください"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MultiColumnSetting3() As ComboMultiColumnSetting
            Get
                Return Me._multiColumnSetting3
            End Get
        End Property

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - マルチカラム"), _
        System.ComponentModel.Description("マルチカラムを使用する場合の設定情報(４)です。１から順に設定してください"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MultiColumnSetting4() As ComboMultiColumnSetting
            Get
                Return Me._multiColumnSetting4
            End Get
        End Property

        ''' <summary>
        ''' None leaves the cursor alone; WaitCursor applies to the whole top-level control while
        ''' Enter is being handled.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - 表示"), _
        System.ComponentModel.Description("Enterキーが押された場合に行う待ち合わせ動作を設定します。" & vbCrLf & _
                                          "WaitCursor：マウスポインタを砂時計に変更"), _
                                          System.ComponentModel.DefaultValue(GetType(EnterKeyWaitActions), "None")> _
        Public Property EnterKeyWaitAction() As EnterKeyWaitActions
            Get
                Return _enterKeyWaitAction
            End Get
            Set(ByVal value As EnterKeyWaitActions)
                _enterKeyWaitAction = value
            End Set
        End Property

        ''' <summary>
        ''' ControlSearchExcute accepts UserSearch and EasySearch; any other value, None included,
        ''' makes it throw a BaseException.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 検索"), _
        System.ComponentModel.Browsable(True), _
         System.ComponentModel.Description("検索動作モードを取得／設定します。"), _
            System.ComponentModel.DefaultValue(GetType(ControlSearchModeList), "None")> _
        Public Property ControlSearchMode() As ControlSearchModeList Implements IControlSearch.ControlSearchMode
            Get
                Return _controlSearchMode
            End Get
            Set(ByVal value As ControlSearchModeList)
                _controlSearchMode = value
            End Set
        End Property

        ''' <summary>
        ''' The same instance is handed to the search window and read back after it closes, so
        ''' results arrive in ResultSelectValue and IsSearchCancel.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 検索"), _
         System.ComponentModel.Browsable(True), _
         System.ComponentModel.Description("検索画面とのやり取りに使用するパラメータを設定してください。"), _
             System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property EasySearchParams() As EasySearchWindowParams Implements IControlSearch.EasySearchParams
            Get
                Return Me._easySearchParams
            End Get
        End Property

        ''' <summary>
        ''' Used only when no ControlSearching handler supplies UseSearchDataSource and DataSource
        ''' implements IList.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 検索"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("簡易検索実行時コンボのデータソースをそのまま検索に使用する場合に" & _
                                                "先頭アイテムを除外するかを取得／設定します。先頭に" & _
                                                "[ すべて ]など検索に不要なものを挿入している場合に使用します。"), _
            System.ComponentModel.DefaultValue(False)> _
        Public Property SearchDsRemoveTop() As Boolean
            Get
                Return Me._searchDsRemoveTop
            End Get
            Set(ByVal value As Boolean)
                Me._searchDsRemoveTop = value
            End Set
        End Property

        ''' <summary>
        ''' Writes happen on every successful ErrorCheck, including the paths where checking is
        ''' skipped or cancelled; reads happen at the end of ControlClear.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 保存／復元"), _
         System.ComponentModel.Browsable(True), _
         System.ComponentModel.Description("コントロール内容(SelectedValue or Textプロパティ)を設定ファイルより復元／保存する" & _
                                           "場合はTrueを設定します。設定ファイルは、[ MyApplication.GetAppDataRoot ] + [ \NorrotoWestCoreControlValues.xml ]に" & _
                                           "保存されます。また、復元のタイミングはControlClear(クリア時)で行われ、保存のタイミングはErrorCheck" & _
                                           "(エラーチェック成功時)に行われます。"), _
                        System.ComponentModel.DefaultValue(False)> _
        Public Property IsControlValueManagement() As Boolean Implements IControlValueManagement.IsControlValueManagement
            Get
                Return _isControlValueManagement
            End Get
            Set(ByVal value As Boolean)
                _isControlValueManagement = value
            End Set
        End Property

        <System.ComponentModel.Category("Extend - 保存／復元"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("コントロール内容を設定ファイルに保存、復元する場合に使用するアクセスキー" & _
                                          "を設定してください。"), _
                       System.ComponentModel.DefaultValue(GetType(ControlValueAccessKeyList), "UniqueKey")> _
        Public Property ControlValueAccessKey() As ControlValueAccessKeyList Implements IControlValueManagement.ControlValueAccessKey
            Get
                Return _controlValueAccessKey
            End Get
            Set(ByVal value As ControlValueAccessKeyList)
                _controlValueAccessKey = value
            End Set
        End Property

        ''' <summary>
        ''' Ignored unless ControlValueAccessKey is OriginalKey.
        ''' </summary>
        <System.ComponentModel.Category("Extend - 保存／復元"), _
           System.ComponentModel.Browsable(True), _
           System.ComponentModel.Description("[ ControlValueAccessKey = OriginalKey ]とした場合は、ここで使用するキー" & _
                                             "文字列を設定してください。ここで指定されたキー文字列で設定が保存されるの" & _
                                             "で複数のコントロールで保存内容を共有できます。"), _
         System.ComponentModel.DefaultValue("")> _
        Public Property ControlValueOriginalKey() As String Implements IControlValueManagement.ControlValueOriginalKey
            Get
                Return _controlValueOriginalKey
            End Get
            Set(ByVal value As String)
                _controlValueOriginalKey = value
            End Set
        End Property

        ''' <summary>
        ''' Compares the current state with the snapshot taken by UserModifiedReset: SelectedIndex
        ''' for DropDownList, Text otherwise. The initial snapshot is -1 and "", so before the first
        ''' reset any selection or text counts as modified. A disabled or hidden control never
        ''' reports a change.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property UserModified() As Boolean Implements IUserModified.UserModified
            Get
                ' 使用不能時は対象外
                If Me.Enabled = False Then
                    Return False
                End If

                If Me.Visible = False Then
                    Return False
                End If

                If Me.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList Then
                    ' DropDownListの場合
                    If Me.SelectedIndex = Me._modifiedValueSelectedIndex Then
                        Return False
                    End If
                Else
                    ' DropDownList以外の場合
                    If Me.Text = Me._modifiedValueText Then
                        Return False
                    End If
                End If
                Return True
            End Get
        End Property
#End Region

#Region "パブリックメソッド"

        ''' <summary>
        ''' Starts a fresh InputErrorInfo and clears the mark on the form's error provider.
        ''' </summary>
        Public Sub ClearErrorItem()
            Me._errorInfo = New InputErrorInfo

            MyForm.MyErrProvider.SetError(Me, "")
        End Sub

        ''' <summary>入力エラーがない場合にTrue</summary>
        Public Function ErrorCheck() As Boolean Implements IInputError.ErrorCheck
            ' Runs in order: reset errors, the auto-check gate, ErrorChecking, the shortcut for
            ' empty optional input, MyErrorCheck, then ErrorChecked. Every True result stores the
            ' value when IsControlValueManagement is on; the two False results store nothing.
            ClearErrorItem()

            ' SharedControl.IsNeedControlAutoCheck decides from ErrorSetting whether checking
            ' applies now; when it does not, the control counts as valid.
            If SharedControl.IsNeedControlAutoCheck(Me, Me.ErrorSetting) = False Then
                If Me.IsControlValueManagement Then
                    ControlValueWrite()
                End If
                Return True
            End If

            'エラーチェック処理
            Dim myEe As New ErrorCheckingEventArgs
            RaiseEvent ErrorChecking(Me, myEe)
            If myEe.Cancel Then
                If Me.IsControlValueManagement Then
                    ControlValueWrite()
                End If
                Return True
            End If

            ' DropDonorListの場合は未入力をクリアとする。
            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                ' With no required-input rule, an unselected DropDownList or empty text is valid
                ' as it stands, so the later checks never see empty input in this case.
                If Me.MustInputType = MustInputTypeList.None Then
                    If MyBase.SelectedIndex = -1 Then
                        If Me.IsControlValueManagement Then
                            ControlValueWrite()
                        End If
                        Return True
                    End If
                End If
            Else
                If Me.MustInputType = MustInputTypeList.None Then
                    If Me.Text = "" Then
                        If Me.IsControlValueManagement Then
                            ControlValueWrite()
                        End If
                        Return True
                    End If
                End If
            End If

            ' MyErrorCheck has already recorded and displayed its message through SetErrorItem, so
            ' the result is returned as is.
            If MyErrorCheck() = False Then
                Return False
            End If

            ' エラーチェック時に追加されたエラー情報がある場合にエラーとする
            Dim myEve As New ErrorCheckedEventArgs
            RaiseEvent ErrorChecked(Me, myEve)

            ' Messages from ErrorChecked handlers join the error info and are shown with this
            ' control's own provider settings.
            If myEve.ErrorMessage.Count > 0 Then
                For Each errMsg As String In myEve.ErrorMessage
                    Me._errorInfo.AddError(errMsg)
                Next
                MyForm.MyErrProvider.SetError(Me, Me._errorInfo("" & vbCrLf), Me._errorProviderSetting)
                Return False
            End If
            If Me.IsControlValueManagement Then
                ControlValueWrite()
            End If

            Return True
        End Function

        ''' <summary>
        ''' Clears errors, raises ControlClearing, resets the selection by ClearType, restores a
        ''' saved value and raises ControlCleared. Setting SelectedIndex goes through
        ''' OnSelectedIndexChanged, so linked controls are updated as part of the reset.
        ''' </summary>
        Public Sub ControlClear() Implements IControlClear.ControlClear
            ' エラー情報を初期化
            ClearErrorItem()

            Dim ee As New ControlClearingEventArgs
            RaiseEvent ControlClearing(Me, ee)
            If ee.Cancel Then
                Exit Sub
            End If

            If Me.IsControlClear Then
                Select Case Me._clearTypeList

                    Case ClearTypeList.TopItem
                        If Me.Items.Count >= 1 Then
                            Me.SelectedIndex = 0
                        Else
                            Me.SelectedIndex = -1
                        End If
                    Case ClearTypeList.UnSelect
                        ' 先頭アイテム選択処理はDropDownListではアイテムを追加するとSelectedIndexが０に含まれるため
                        ' アイテム数が０の場合にSelectedIndexの変更を避けるため
                        If Me.Items.Count > 0 Then
                            Me.SelectedIndex = 0
                        End If
                        ' The text of editable styles is emptied through MyBase, bypassing the
                        ' auto-format setter.
                        Me.SelectedIndex = -1
                        If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                            ' DropDownListの場合
                        Else
                            MyBase.Text = ""
                        End If
                    Case ClearTypeList.UserSelect
                        ' Depends on ClearValue matching a ValueMember value to select a row.
                        Me.SelectedValue = Me._clearValue
                End Select
            End If

            ' Runs after the reset, so a stored value wins over the cleared state.
            If Me.IsControlValueManagement Then
                ControlValueRead()
            End If

            Dim eve As New ControlClearedEventArgs
            RaiseEvent ControlCleared(Me, eve)

        End Sub

        ''' <summary>
        ''' Snapshots both the index and the text, whatever the style, so a later DropDownStyle
        ''' change still compares against consistent values. Text is read through AutoFormatGetText,
        ''' the same way UserModified reads it.
        ''' </summary>
        Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
            Me._modifiedValueSelectedIndex = Me.SelectedIndex
            Me._modifiedValueText = Me.Text
        End Sub

        ''' <summary>引数に指定された値がリストのValueMemberに存在する場合にTrue</summary>
        Public Function IsValueMember(ByVal key As Object) As Boolean
            ' The dictionary is Nothing when there are no items, no ValueMember, or no data source
            ' yet, and lookups then report the key as absent. Keys are boxed values compared with
            ' Equals, so an Integer 1 key does not match the String "1".
            If _findIndexValueMember Is Nothing Then Return False
            Return _findIndexValueMember.ContainsKey(key)
        End Function

        ''' <summary>引数に指定された値がリストのValueMemberに存在する場合にインデックス値</summary>
        ''' <param name="key">ValueMember値</param>
        ''' <returns>リストにValueMemberとして存在していない場合に-1</returns>
        Public Function GetValueMemberIndex(ByVal key As Object) As Integer
            ' Example: items with ValueMember values 10, 20, 30 give 20 → 1 and 40 → -1.
            If Me.IsValueMember(key) = False Then Return -1
            Return _findIndexValueMember(key)
        End Function

        Public Function GetValueMemberItem(ByVal key As Object) As Object
            ' Returns the list item itself, not its ValueMember value, or Nothing when the key is
            ' unknown.
            If Me.IsValueMember(key) = False Then Return Nothing
            Return Me.Items.Item(_findIndexValueMember(key))
        End Function

        ''' <summary>指定されたキーで検索したDisplayMember値を取得します。</summary>
        ''' <returns>失敗時に空文字</returns>
        Public Function GetValueMemberDisplayMember(ByVal key As Object) As String
            If Me.IsValueMember(key) = False Then Return ""
            ' Reads the DisplayMember property of the found item through SharedReflection and
            ' casts it to String.
            Return CType(SharedReflection.GetProperty(Me.Items.Item(_findIndexValueMember(key)), Me.DisplayMember), String)
        End Function

        Public Function SelectedMultiColumnText1() As String
            ' Each of the four helpers reads its setting's DisplayMember from the selected item
            ' and returns "" when nothing is selected, or when TopIndexError applies and index 0
            ' is selected.
            Return Me.SelectedItemText(Me.MultiColumnSetting1.DisplayMember)
        End Function

        Public Function SelectedMultiColumnText2() As String
            Return Me.SelectedItemText(Me.MultiColumnSetting2.DisplayMember)
        End Function

        Public Function SelectedMultiColumnText3() As String
            Return Me.SelectedItemText(Me.MultiColumnSetting3.DisplayMember)
        End Function

        Public Function SelectedMultiColumnText4() As String
            Return Me.SelectedItemText(Me.MultiColumnSetting4.DisplayMember)
        End Function

        Public Sub ControlSearchExcute() Implements IControlSearch.ControlSearchExcute
            ' The Finally resets the cursor on every exit, including the UserSearch early return
            ' and the exception for unsupported modes.
            Cursor.Current = Cursors.WaitCursor
            Try

                ' UserSearch leaves the whole search to the UserControlSearch handler and skips
                ' ControlSearching and ControlSearched.
                If Me._controlSearchMode = ControlSearchModeList.UserSearch Then
                    Dim myEvu As New UserControlSearchEventArgs
                    RaiseEvent UserControlSearch(Me, myEvu)
                    Exit Sub
                End If

                Dim ee As New ControlSearchingEventArgs
                ' Handlers can put a different source in UseSearchDataSource; otherwise the
                ' combo's own DataSource is searched.
                RaiseEvent ControlSearching(Me, ee)

                Select Case Me._controlSearchMode
                    Case ControlSearchModeList.EasySearch

                        Using ez As New EasySearchWindow
                            If ee.UseSearchDataSource Is Nothing Then
                                Me._easySearchParams.SearchDataSource = Me.DataSource
                                ' Copies items 1 to Count-1 into a new list. Example: a 3-item
                                ' list searches its last 2 items, and a 1-item list searches an
                                ' empty list. A source that is not an IList is passed whole.
                                If Me._searchDsRemoveTop Then
                                    If Me.DataSource IsNot Nothing Then
                                        If TypeOf Me.DataSource Is IList Then
                                            Dim lst As IList = CType(Me.DataSource, IList)
                                            If lst.Count >= 1 Then
                                                Dim newLst As New List(Of Object)
                                                For i As Integer = 1 To lst.Count - 1
                                                    newLst.Add(lst.Item(i))
                                                Next
                                                Me._easySearchParams.SearchDataSource = newLst
                                            End If
                                        End If
                                    End If

                                End If
                            Else
                                Me._easySearchParams.SearchDataSource = ee.UseSearchDataSource
                            End If
                            ez.EsParams = Me._easySearchParams
                            ' Shown modally with the combo's form as owner; the window writes its
                            ' outcome back into _easySearchParams.
                            ez.ShowDialog(Me.FindForm)
                            If Me._easySearchParams.IsSearchCancel = False Then
                                ' Both styles take the result through SelectedValue, so the result
                                ' must be a ValueMember value to select a row.
                                If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                                    Me.SelectedValue = Me._easySearchParams.ResultSelectValue
                                Else
                                    Me.SelectedValue = Me._easySearchParams.ResultSelectValue
                                End If
                                ' エラーチェック実行
                                Me.ErrorCheck()
                            End If
                            ' Raised whether or not the search was cancelled, carrying the same
                            ' parameter object.
                            Dim eve As New ControlSearchedEventArgs(Me._easySearchParams)
                            RaiseEvent ControlSearched(Me, eve)
                        End Using

                    Case Else
                        ' The message names the mode that cannot be used.
                        Throw New BaseException("ComboBox.ControlSearchModeには[ " & Me._controlSearchMode.ToString & "] は使用できません。", False)
                End Select

            Finally
                Cursor.Current = Cursors.Default
            End Try
        End Sub

        ''' <summary>
        ''' Connects a label's search icon to this control; several controls may subscribe to the
        ''' same label.
        ''' </summary>
        Protected Friend Sub SearchIconClickAddHandler(ByVal ctl As LabelExBase) Implements IControlSearch.SearchIconClickAddHandler
            AddHandler ctl.SearchIconClick, AddressOf Me.CallSearchIconClick
        End Sub

        ''' <summary>
        ''' Ignored while disabled or hidden. When the label serves several controls, only the one
        ''' that is already active runs the search; otherwise the control takes focus first.
        ''' FindForm.ActiveControl is dereferenced, so the control must sit on a form that has an
        ''' active control.
        ''' </summary>
        Public Sub CallSearchIconClick(ByVal sender As Object, ByVal e As SearchIconClickEventArgs)
            ' 使用不能時は対象外
            If Me.Enabled = False Then
                Exit Sub
            End If

            If Me.Visible = False Then
                Exit Sub
            End If

            ' 複数コントロール想定の場合はフォーカスチェックを行う
            If e.isManySearchControl Then
                If Me.FindForm.ActiveControl.Equals(Me) = False Then
                    Exit Sub
                End If
            End If

            ' フォーカス取得
            If Me.FindForm.ActiveControl.Equals(Me) = False Then
                Me.Focus()
            End If

            Me.ControlSearchExcute()
        End Sub

        Public Sub ControlValueRead() Implements IControlValueManagement.ControlValueRead
            ' Nothing from the form means no stored value, and the control is left unchanged.
            Dim rtn As String = MyForm.ControlValueRead(Me)
            If rtn IsNot Nothing Then
                If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                    If _findIndexValueMember IsNot Nothing Then
                        ' Matches the stored string against each ValueMember key's ToString and
                        ' selects the first match. Example: stored "3" selects the key Integer 3.
                        ' If no key matches, the current selection stays.
                        For Each key As Object In _findIndexValueMember.Keys
                            If key.ToString = rtn Then
                                Me.SelectedValue = key
                                Exit For
                            End If
                        Next
                    End If
                Else
                    ' Goes through the shadowed Text setter, so the stored text is auto-formatted
                    ' again.
                    Me.Text = rtn
                End If
            End If
        End Sub

        Public Sub ControlValueWrite() Implements IControlValueManagement.ControlValueWrite
            ' With nothing selected, DropDownList writes nothing, so the previously stored value
            ' remains. Editable styles store Me.Text, which is the formatted text from
            ' AutoFormatGetText.
            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                If Me.SelectedValue Is Nothing Then Exit Sub
                MyForm.ControlValueWrite(Me, Me.SelectedValue.ToString)
            Else
                MyForm.ControlValueWrite(Me, Me.Text)
            End If
        End Sub

#End Region

#Region "プロパティ定義"
        ''' <summary>
        ''' MyBase.Text holds the raw editing text while this property shows it through the
        ''' auto-format rules. Example: PadZero with MaxLength 5 and raw "42" reads as "00042".
        ''' </summary>
        Public Overloads Property Text() As String
            Get
                Return AutoFormatGetText()
            End Get
            Set(ByVal value As String)
                MyBase.Text = AutoFormatSetText(value)
            End Set
        End Property

        ''' <summary>MaxLengthのプロパティをBaseクラスから継承１</summary>
        Public Overloads Property MaxLength() As Integer

            Get
                Return MyBase.MaxLength
            End Get
            Set(ByVal value As Integer)
                ' Also records the value in _baseMaxLength so GetEditMaxLength can restore it
                ' after AutoFormatLeave widens the limit for UserFormat.
                MyBase.MaxLength = value
                Me._baseMaxLength = value
            End Set
        End Property

#End Region

#Region "オーバーライド定義"
        ''' <summary>
        ''' Back or Delete clears a DropDownList before the base handler, and therefore before the
        ''' KeyDown event and the F4 handler below.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

            'DropDonwListの行の削除のサポート
            If Me._clearKeyDown AndAlso Me.DropDownStyle = ComboBoxStyle.DropDownList And (e.KeyData = Keys.Back Or e.KeyData = Keys.Delete) Then
                Me.ControlClear()
            End If

            MyBase.OnKeyDown(e)

            'AutoCompleteModeが有効な時、Enterキーの処理が効かなくなる事へのサポート
            'ただし、KeyCodeプロパティを結果を返すのはKeyUpイベント
            If Me.AutoCompleteMode <> AutoCompleteMode.None AndAlso e.KeyCode = Keys.Enter Then
                Me.OnKeyPress(New KeyPressEventArgs(ChrW(e.KeyCode)))
                Return
            End If
        End Sub

        ''' <summary>
        ''' Order matters: the byte-length gate, then casing, then character filtering, then Enter
        ''' handling. When the length check returns True, MyBase.OnKeyPress is skipped, so KeyPress
        ''' handlers never see that key.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)

            ' MaxLength値の処理
            If SharedControl.MaxLengthSJisKeyPress(MyBase.Text, MaxLength, MyBase.SelectedText, e, Me._isMaxLengthSJis) Then
                Exit Sub
            End If

            ' 自動変換
            AutoCastKeyPress(e)

            ' エラーチェック文字検査
            If ErrorCheckKeyPress(e) Then
                e.Handled = True
                Exit Sub
            End If

            ' Enterキーの処理を行う
            If SharedControl.IsKeyPressEnterOnly(e) Then
                ' Enterキーが押された場合の動作
                Me.EnterKeyWaitActionStart()
                Try
                    ' Typed text that equals a ValueMember value selects that item; because
                    ' Me.Text is a String, only string-valued keys can match.
                    If Me.DropDownStyle <> ComboBoxStyle.DropDownList _
                        AndAlso MyBase.Text.Length <> 0 Then
                        If Me.IsValueMember(Me.Text) Then
                            Me.SelectedValue = Me.Text
                        End If
                    End If

                    ' エラーチェック処理
                    Dim errFlg As Boolean = False
                    ' Automatic checking is skipped for NoCheck and UserCallOnly, and errFlg then
                    ' stays False.
                    If Me.ErrorSetting.RunErrorCheck <> ControlErrorCheckMode.NoCheck AndAlso Me.ErrorSetting.RunErrorCheck <> ControlErrorCheckMode.UserCallOnly Then
                        errFlg = Not ErrorCheck()
                    End If

                    ' 連動する項目の動作確定処理
                    ChangeItemLinkAction()

                    ' On failure the key is swallowed, KeyPressEnter is not raised and focus
                    ' stays; editable text is selected for retyping.
                    If errFlg Then
                        'エラーが発生した場合に
                        If Me.DropDownStyle <> ComboBoxStyle.DropDownList Then
                            ' DropDownList以外の場合
                            MyBase.SelectAll()
                        End If
                        e.Handled = True
                        Exit Sub
                    End If
                    Dim myEvt As New KeyPressEnterEventArgs
                    RaiseEvent KeyPressEnter(Me, myEvt)
                    'Enterキーによる入力コントロールのカーソル移動処理
                    If Me._myControlSetting.IsMoveEnterKey Then
                        If myEvt.MoveCancel = False Then
                            Me.FindForm.SelectNextControl(Me, True, True, True, True)
                        End If
                        e.Handled = True
                        SharedControl.EnterKeyMoveClick(Me.FindForm)
                        Exit Sub
                    End If
                Finally
                    ' 待ち合わせ動作の終了
                    Me.EnterKeyWaitActionEnd()
                End Try

            End If

            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
            ' Custom columns are painted before the base handler, so DrawItem subscribers can
            ' still paint over them.
            Me.DrawMultiColumn(e)
            MyBase.OnDrawItem(e)
        End Sub

        ''' <summary>
        ''' Both steps may assign MyBase.Text, which re-enters this method; the second pass finds
        ''' nothing left to change and falls through to the base handler.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
            ' MaxLength設定がShift_JISによる文字バイト数を考慮する場合の制御
            MaxLengthTextChanged()

            ' 自動変換指定がある場合、Textプロパティに反映する
            AutoCastTextChanged()

            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            ' 自動書式変換
            AutoFormatEnter()
            MyBase.OnEnter(e)
        End Sub

        ''' <summary>
        ''' Order: reapply the display format, match the text to a ValueMember value, then update
        ''' linked controls. Me.Text is read through AutoFormatGetText, so the formatted text is
        ''' what gets matched.
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            ' 自動書式変換
            AutoFormatLeave()
            If Me.DropDownStyle <> ComboBoxStyle.DropDownList _
                AndAlso MyBase.Text.Length <> 0 Then
                If Me.IsValueMember(Me.Text) Then
                    Me.SelectedValue = Me.Text
                End If
            End If
            ChangeItemLinkAction()
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>
        ''' データソース変更時にBindingSourceのDataSourceChangedイベントを拾えるように設定
        ''' </summary>
        Protected Overrides Sub OnDataSourceChanged(ByVal e As System.EventArgs)
            ' The index is dropped first, so lookups during base processing report no match; it is
            ' rebuilt once the base has processed the new source.
            Me._findIndexValueMember = Nothing

            MyBase.OnDataSourceChanged(e)
            If DataSource Is Nothing Then
                Me._myBindindSource = Nothing
                Exit Sub
            End If
            ' Keeping the BindingSource lets its own DataSourceChanged trigger a rebuild later,
            ' since replacing a BindingSource's inner source does not change this control's
            ' DataSource.
            If TypeOf Me.DataSource Is BindingSource Then
                Me._myBindindSource = CType(Me.DataSource, BindingSource)
                Me.CreateValueMember()
                Exit Sub
            Else
                Me._myBindindSource = Nothing
                Me.CreateValueMember()
            End If
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
            ' Linked controls are updated before SelectedIndexChanged subscribers run, so those
            ' handlers see them already refreshed.
            ChangeItemLinkAction()
            MyBase.OnSelectedIndexChanged(e)
        End Sub

#End Region

#Region "非パブリックメソッド"

        ''' <summary>
        ''' MaxLength値となるShiftJIS値を超えた場合にバイト数でMaxLength値となるように文字列を削除する
        ''' </summary>
        ''' <returns>文字列修正を行った場合にTrue</returns>
        Private Function MaxLengthTextChanged() As Boolean
            ' Returns True only when it cut the text. DropDownList text is never cut.
            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                Return False
            End If
            ' A ComboBox's MaxLength of 0 means no limit, as in the key-press check.
            If _isMaxLengthSJis = False OrElse MaxLength <= 0 Then Return False

            ' SharedString.ByteSubString keeps the leading part that fits within MaxLength bytes.
            ' The caret goes back to its old position when that is between 0 and MaxLength.
            ' Example: with MaxLength 4, a caret at 2 stays at 2 and a caret at 6 moves to 4.
            If SharedString.GetByteCount(MyBase.Text) > MaxLength Then
                Dim n As Integer = MyBase.SelectionStart
                MyBase.Text = SharedString.ByteSubString(MyBase.Text, MaxLength)
                ' カーソル位置が文字列内の場合は戻す
                If 0 <= n And n <= MaxLength Then
                    MyBase.SelectionStart = n
                Else
                    MyBase.SelectionStart = MaxLength
                End If

                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns True to reject the typed character. Control keys always pass, and None accepts
        ''' everything.
        ''' </summary>
        Private Function ErrorCheckKeyPress(ByVal e As KeyPressEventArgs) As Boolean
            If Me._errorCheckType = ErrorCheckTypeList.None Then Return False
            ' system keyは処理を行わない
            If SharedControl.IsKeyPressSystemKey(e) Then Return False
            Dim n As Char = e.KeyChar
            Dim str As String = n.ToString

            Select Case Me._errorCheckType
                Case ErrorCheckTypeList.Number
                    ' 数値
                    If SharedCheck.IsNumber(str) = False Then Return True
                ' Digits always pass, "-" only with IsNumericMinus and "." only when decimals are
                ' allowed. The position of a sign or point is not checked here; MyErrorCheck
                ' validates the whole text later.
                Case ErrorCheckTypeList.Numeric
                    ' 数値(小数点あり)
                    If Regex.IsMatch(str, "^[0-9]$") Then
                    ElseIf _isNumericMinus AndAlso str = "-" Then
                    ElseIf _maxNumericSyosu > 0 AndAlso str = "." Then
                    Else
                        Return True
                    End If
                Case ErrorCheckTypeList.NarrowChar
                    ' 半角(英数記号)
                    Dim ckStr As String = str
                    If SharedCheck.IsNarrowChar(ckStr) = False Then Return True
                    ' When ckStr comes back different from the typed character, the converted
                    ' character replaces e.KeyChar, so the text receives the converted form.
                    If str <> ckStr Then e.KeyChar = Char.Parse(ckStr)
                Case ErrorCheckTypeList.WideChar
                    ' 全角(全て)
                    Dim ckStr As String = str
                    If SharedCheck.IsWideChar(ckStr) = False Then Return True
                    If str <> ckStr Then e.KeyChar = Char.Parse(ckStr)
                Case ErrorCheckTypeList.LowerNarrowChar
                    ' 半角小文字(英数記号)
                    Dim ckStr As String = str
                    If SharedCheck.IsNarrowChar(ckStr) = False Or SharedCheck.IsLowerChar(ckStr) = False Then
                        Return True
                    End If
                    If str <> ckStr Then e.KeyChar = Char.Parse(ckStr)
                Case ErrorCheckTypeList.UpperNarrowChar
                    ' 半角大文字(英数記号)
                    Dim ckStr As String = str
                    If SharedCheck.IsNarrowChar(ckStr) = False Or SharedCheck.IsUpperChar(ckStr) = False Then
                        Return True
                    End If
                    If str <> ckStr Then e.KeyChar = Char.Parse(ckStr)
            End Select
            Return False
        End Function

        ''' <summary>エラーチェックを行います。</summary>
        ''' <returns>エラーがない場合にTrue</returns>
        Private Function MyErrorCheck() As Boolean

            ' コンボにしか存在しない項目
            If MyBase.DropDownStyle <> ComboBoxStyle.DropDownList AndAlso Me.UnMatchListError Then
                ' Runs the list-match test, then the required-input rule, then the character-type
                ' check on editable text. The first failure records its message through
                ' SetErrorItem and returns False.
                If MyBase.Text = "" Then
                Else
                    ' Typed text that selected no item counts as not in the list, even if it
                    ' matches a display text that differs only in case or width.
                    If MyBase.SelectedIndex = -1 Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgUnMatchComboList)
                        Return False
                    End If
                End If
            End If

            ' 必須入力選択
            If Me.MustInputType <> MustInputTypeList.None Then
                ' For editable styles the message separates empty text from text that matches no
                ' item.
                If Me.MustInputType = MustInputTypeList.MustSelectIndex Then
                    If MyBase.SelectedIndex = -1 Then
                        If MyBase.DropDownStyle = ComboBoxStyle.DropDownList Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgMustSelect)
                        Else
                            If MyBase.Text = "" Then
                                SetErrorItem(MyForm.MyErrMessage.ErrMsgMustInput)
                            Else
                                SetErrorItem(MyForm.MyErrMessage.ErrMsgUnMatchComboList)
                            End If
                        End If
                        Return False
                    End If
                ElseIf Me.MustInputType = MustInputTypeList.MustInputText Then
                    If MyBase.Text = "" Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgMustInput)
                        Return False
                    End If
                ElseIf Me.MustInputType = MustInputTypeList.TopIndexError Then
                    ' Index 0 counts as not chosen, which suits lists whose first row is a
                    ' placeholder. -1 fails as well.
                    If SelectedIndex <= 0 Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgMustSelect)
                        Return False
                    End If
                End If

            End If

            ' 入力チェック
            If MyBase.DropDownStyle <> ComboBoxStyle.DropDownList Then
                ' Uses Me.Text, so the value checked is the formatted one; with PadZero, for
                ' example, the zero-padded digits are checked.
                Dim str As String = Me.Text

                Select Case Me._errorCheckType
                    Case ErrorCheckTypeList.Number
                        If SharedCheck.IsNumber(str) = False Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgNumberOnly)
                            Return False
                        End If
                    Case ErrorCheckTypeList.Numeric
                        If SharedCheck.IsNumeric(str, _isNumericMinus, _maxNumericSeisu, _maxNumericSyosu) = False Then

                            ' $param1$ and $param2$ take the integer and decimal digit limits, and
                            ' $param3$ a fixed phrase depending on IsNumericMinus. Example: limits
                            ' 5 and 2 put "5" and "2" into the message.
                            Dim errMsg As String = MyForm.MyErrMessage.ErrMsgNumericOnly
                            errMsg = errMsg.Replace("$param1$", _maxNumericSeisu.ToString)
                            errMsg = errMsg.Replace("$param2$", _maxNumericSyosu.ToString)
                            If _isNumericMinus Then
                                errMsg = errMsg.Replace("$param3$", "入力可能")
                            Else
                                errMsg = errMsg.Replace("$param3$", "入力不可")
                            End If

                            SetErrorItem(errMsg)
                            Return False
                        End If
                    Case ErrorCheckTypeList.NarrowChar
                        If SharedCheck.IsNarrowChar(str) = False Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgNarrowCharOnly)
                            Return False
                        End If
                    Case ErrorCheckTypeList.WideChar
                        If SharedCheck.IsWideChar(str) = False Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgWideCharOnly)
                            Return False
                        End If
                    Case ErrorCheckTypeList.LowerNarrowChar
                        If SharedCheck.IsNarrowChar(str) = False Or SharedCheck.IsLowerChar(str) = False Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgLowerNarrowCharOnly)
                            Return False
                        End If
                    Case ErrorCheckTypeList.UpperNarrowChar
                        If SharedCheck.IsNarrowChar(str) = False Or SharedCheck.IsUpperChar(str) = False Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgUpperNarrowCharOnly)
                            Return False
                        End If
                End Select
            End If
            Return True
        End Function

        Private Function MyForm() As FormExBase
            ' CType returns Nothing when the control is on no form and throws when the form is not
            ' a FormExBase; every error-provider and persistence call goes through here.
            Return CType(FindForm, FormExBase)
        End Function

        Private Sub SetErrorItem(ByVal errMsg As String)
            ' Messages accumulate within one check, and the provider shows all of them together.
            Me._errorInfo.AddError(errMsg)
            MyForm.MyErrProvider.SetError(Me, Me._errorInfo("" & vbCrLf), Me._errorProviderSetting)
        End Sub

        ''' <summary>マルチカラムを行う場合の描画処理を行います</summary>
        Private Sub DrawMultiColumn(ByVal e As DrawItemEventArgs)
            ' 機能未使用
            If Me.IsMultiColumn = False Then Exit Sub

            ' The background is painted even for index -1, which is then left empty.
            Dim ms As List(Of ComboMultiColumnSetting) = GetMultiColumnSettingList()
            e.DrawBackground()
            If e.Index = -1 Then Exit Sub

            Dim dashPen As New Pen(Color.Gray)
            dashPen.DashStyle = Drawing2D.DashStyle.Dot
            ' Columns start at the item's left edge and each one advances by its DisplayWidth. A
            ' dotted divider is drawn 3 pixels left of the next column's start, only when that
            ' column has a DisplayMember. Example: widths 50 and 80 from X 0 put text at 0 and 50
            ' with a divider at 47.
            Dim rct As Rectangle = e.Bounds
            Dim n As Integer = 0
            For i As Integer = 0 To ms.Count - 1
                n += ms(i).DisplayWidth
            Next
            Dim sb As New SolidBrush(e.ForeColor)
            Dim xi As Integer = rct.X
            For i As Integer = 0 To ms.Count - 1
                Dim m As ComboMultiColumnSetting = ms(i)
                ' 表示する項目がない場合は中止
                If m.DisplayMember.Length = 0 Then Exit For
                ' The property is looked up on the item's runtime type by name each time, and its
                ' value is cast to String for drawing.
                Dim pro As PropertyInfo = Me.Items(e.Index).GetType.GetProperty(m.DisplayMember)
                Dim s As String = CType(pro.GetValue(Me.Items(e.Index), Nothing), String)
                e.Graphics.DrawString(s, e.Font, sb, xi, rct.Y)
                xi += m.DisplayWidth
                ' 罫線表示
                If i < ms.Count - 1 AndAlso ms(i + 1).DisplayMember.Length > 0 Then
                    e.Graphics.DrawLine(dashPen, xi - 3, rct.Y, xi - 3, rct.Y + rct.Height)
                End If

            Next

            e.DrawFocusRectangle()
            ' The brush and pen are created for each item drawn and released before returning.
            sb.Dispose()
            dashPen.Dispose()
        End Sub

        Private Function GetMultiColumnSettingList() As List(Of ComboMultiColumnSetting)
            ' Returns the settings in column order 1 to 4, which is the order used for drawing.
            Dim ls As New List(Of ComboMultiColumnSetting)
            ls.Add(Me.MultiColumnSetting1)
            ls.Add(Me.MultiColumnSetting2)
            ls.Add(Me.MultiColumnSetting3)
            ls.Add(Me.MultiColumnSetting4)
            Return ls
        End Function

        ''' <summary>プロパティ名で選択項目の値を取得する</summary>
        Private Function SelectedItemText(ByVal proName As String) As String

            ' Returns "" when nothing is selected, or when TopIndexError treats index 0 as
            ' unselected; otherwise reads the named property of SelectedItem through
            ' SharedReflection.
            If MyBase.SelectedIndex = -1 Then
                Return ""
            End If

            If Me.MustInputType = MustInputTypeList.TopIndexError AndAlso MyBase.SelectedIndex <= 0 Then
                Return ""
            End If

            Return CType(SharedReflection.GetProperty(MyBase.SelectedItem, proName), String)
        End Function

        Private Sub EnterKeyWaitActionStart()
            ' Paired with EnterKeyWaitActionEnd in OnKeyPress's Finally, so the cursor is reset
            ' even when Enter processing throws.
            Select Case Me._enterKeyWaitAction
                Case EnterKeyWaitActions.None
                Case EnterKeyWaitActions.WaitCursor
                    Me.TopLevelControl.Cursor = Cursors.WaitCursor
            End Select
        End Sub

        Private Sub EnterKeyWaitActionEnd()
            Select Case Me._enterKeyWaitAction
                Case EnterKeyWaitActions.None
                Case EnterKeyWaitActions.WaitCursor
                    Me.TopLevelControl.Cursor = Cursors.Default
            End Select
        End Sub

        ''' <summary>
        ''' Applies casing, then a StrConv width conversion chosen by ErrorCheckType; Number and
        ''' Numeric get casing only. Returning early when nothing changed ends the re-entry caused
        ''' by assigning MyBase.Text.
        ''' </summary>
        Private Sub AutoCastTextChanged()
            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                Exit Sub
            End If

            If Me._autoCast = AutoCastList.None Then
                Exit Sub
            End If

            Dim val As String = MyBase.Text
            Select Case Me._autoCast
                Case AutoCastList.Lower
                    val = val.ToLower
                Case AutoCastList.Upper
                    val = val.ToUpper
            End Select

            Dim changeText As String = val
            Select Case Me._errorCheckType
                Case ErrorCheckTypeList.Number
                Case ErrorCheckTypeList.Numeric
                Case ErrorCheckTypeList.NarrowChar
                    changeText = StrConv(val, vbNarrow)
                Case ErrorCheckTypeList.WideChar
                    changeText = StrConv(val, vbWide)
                Case ErrorCheckTypeList.LowerNarrowChar
                    ' Width is converted first and case second. Example: wide "ａ" with
                    ' UpperNarrowChar becomes "a" and then "A".
                    changeText = StrConv(StrConv(val, vbNarrow), vbLowerCase)
                Case ErrorCheckTypeList.UpperNarrowChar
                    changeText = StrConv(StrConv(val, vbNarrow), vbUpperCase)
            End Select
            If MyBase.Text = changeText Then Exit Sub

            ' 再設定
            Dim prevIndex As Integer = MyBase.SelectionStart
            MyBase.Text = changeText
            ' The caret goes back to its old position when that is within 0 to MaxLength,
            ' otherwise to MaxLength.
            If 0 <= prevIndex And prevIndex <= MaxLength Then
                MyBase.SelectionStart = prevIndex
            Else
                MyBase.SelectionStart = MaxLength
            End If

        End Sub

        ''' <summary>
        ''' Converts the single typed character; AutoCastTextChanged covers pasted or assigned text.
        ''' Control keys are left untouched.
        ''' </summary>
        Private Sub AutoCastKeyPress(ByVal e As KeyPressEventArgs)

            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                Exit Sub
            End If

            If Me._autoCast = AutoCastList.None Then
                Exit Sub
            End If

            ' 機能キー自動変換の処理を行わない
            If SharedControl.IsKeyPressSystemKey(e) Then
                Exit Sub
            End If

            Select Case Me._autoCast
                Case AutoCastList.Lower
                    e.KeyChar = Char.Parse(e.KeyChar.ToString.ToLower)
                Case AutoCastList.Upper
                    e.KeyChar = Char.Parse(e.KeyChar.ToString.ToUpper)
            End Select
        End Sub

        Private Sub CreateValueMember()

            ' Cleared first, so an early exit leaves no stale index from the previous source.
            Me._findIndexValueMember = Nothing

            If Me.Items.Count = 0 Then
                Exit Sub
            End If
            If Me.ValueMember.Length = 0 Then
                Exit Sub
            End If
            Me._findIndexValueMember = New Dictionary(Of Object, Integer)()

            ' The PropertyInfo comes from the first item's type and is reused for every item, so
            ' all items must share that property. A duplicate or Nothing ValueMember value makes
            ' Dictionary.Add throw. Example: values 10, 20, 30 map to indexes 0, 1, 2.
            Dim pro As PropertyInfo = Me.Items.Item(0).GetType.GetProperty(Me.ValueMember)

            For index As Integer = 0 To Me.Items.Count - 1
                Me._findIndexValueMember.Add(pro.GetValue(Me.Items.Item(index), Nothing), index)
            Next

        End Sub

        Private Sub ChangeItemLinkAction()
            ' Applies the settings in list order, so when two settings target the same control,
            ' the later one wins.
            If Me._changeItemLinkSetting.Count = 0 Then
                Return
            End If
            For Each setting In Me._changeItemLinkSetting
                Me.ChangeItemLinkAction(setting)
            Next
        End Sub

        Private Sub ChangeItemLinkAction(ByVal setting As ComboChangeItemLinkSetting)

            ' Each action computes the text for the selected item; ValueMemberToText passes
            ' SelectedValue as an Object, which CilActionWriteText casts to String.
            Select Case setting.LinkAction
                Case ComboChangeItemLinkSetting.LinkActionList.DisplayMemberToText
                    Me.CilActionWriteText(setting, Me.GetItemText(Me.SelectedItem))
                Case ComboChangeItemLinkSetting.LinkActionList.ValueMemberToText
                    Me.CilActionWriteText(setting, Me.SelectedValue)
                Case ComboChangeItemLinkSetting.LinkActionList.MColumn1DisplayMemberToText
                    Me.CilActionWriteText(setting, Me.SelectedMultiColumnText1)
                Case ComboChangeItemLinkSetting.LinkActionList.MColumn2DisplayMemberToText
                    Me.CilActionWriteText(setting, Me.SelectedMultiColumnText2)
                Case ComboChangeItemLinkSetting.LinkActionList.MColumn3DisplayMemberToText
                    Me.CilActionWriteText(setting, Me.SelectedMultiColumnText3)
                Case ComboChangeItemLinkSetting.LinkActionList.MColumn4DisplayMemberToText
                    Me.CilActionWriteText(setting, Me.SelectedMultiColumnText4)
                Case ComboChangeItemLinkSetting.LinkActionList.DataSourceItemToText
                    ' Reads the property named by LinkPropertyName from the selected item; it is
                    ' "" when nothing counts as selected.
                    Me.CilActionWriteText(setting, SelectedItemText(setting.LinkPropertyName))

            End Select

        End Sub
        Private Sub CilActionWriteText(ByVal setting As ComboChangeItemLinkSetting, ByVal writeText As Object)
            ' No selection, or TopIndexError with index 0, writes the setting's NullValue instead
            ' of the item's text.
            If MyBase.SelectedIndex = -1 Then
                setting.LinkControl.Text = setting.NullValue
                Exit Sub
            End If

            If Me.MustInputType = MustInputTypeList.TopIndexError AndAlso MyBase.SelectedIndex <= 0 Then
                setting.LinkControl.Text = setting.NullValue
                Exit Sub
            End If

            ' The linked control's Text is assigned only when it differs, so no extra TextChanged
            ' fires on it for an unchanged value.
            If setting.LinkControl.Text IsNot Nothing Then
                If setting.LinkControl.Text = CType(writeText, String) Then
                    Exit Sub
                End If
            End If
            setting.LinkControl.Text = CType(writeText, String)

        End Sub

        ' －－－－－ 自動書式設定処理 －－－－－

        ''' <summary>自動書式変換のTextプロパティGet動作</summary>
        Private Function AutoFormatGetText() As String

            ' Unformatted text comes back for None, DropDownList and non-numeric PadZero text.
            ' Example: MaxLength 5 and "42" give "00042"; text already at or beyond MaxLength is
            ' returned unpadded.
            If Me.IsAutoFormat = AutoFormatList.None Then Return MyBase.Text

            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then Return MyBase.Text

            Select Case Me.IsAutoFormat
                Case AutoFormatList.PadZero, AutoFormatList.PadZeroOnly
                    If SharedCheck.IsNumber(MyBase.Text) = False Then Return MyBase.Text
                    Return MyBase.Text.PadLeft(MyBase.MaxLength, "0"c)
                Case AutoFormatList.UserFormat
                    ' The UserFormatGetText handler decides the returned text; without a handler,
                    ' TextValue is whatever the event args were built with.
                    Dim ev As New UserFormatGetTextEventArgs(MyBase.Text)
                    RaiseEvent UserFormatGetText(Me, ev)
                    Return ev.TextValue
                Case Else
                    Return MyBase.Text
            End Select

        End Function

        Private Function AutoFormatSetText(ByVal value As String) As String
            ' Returns the value to store in MyBase.Text; None and DropDownList store it unchanged.
            If Me.IsAutoFormat = AutoFormatList.None Then Return value

            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then Return value

            Select Case Me.IsAutoFormat
                Case AutoFormatList.PadZero, AutoFormatList.PadZeroOnly
                    If SharedCheck.IsNumber(value) = False Then Return value
                    ' Example: MaxLength 4 and "7" store "0007".
                    Return value.PadLeft(MyBase.MaxLength, "0"c)
                Case AutoFormatList.UserFormat
                    Dim str As String = ""
                    Dim msFlg As Boolean = False
                    'AutoFormat実行中はFocusを得ているとする
                    If MyBase.FindForm IsNot Nothing _
                        AndAlso MyBase.FindForm.ActiveControl IsNot Nothing _
                        AndAlso MyBase.FindForm.ActiveControl.Name = MyBase.Name Then
                        Dim eve As New UserFormatEnterEventArgs(value)
                        RaiseEvent UserFormatEnter(Me, eve)
                        str = eve.TextValue
                        msFlg = True
                    Else
                        Dim eve As New UserFormatLeaveEventArgs(value)
                        RaiseEvent UserFormatLeave(Me, eve)
                        str = eve.TextValue
                        msFlg = False
                    End If
                    Dim [mE] As New UserFormatSetTextEventArgs(str, msFlg)
                    RaiseEvent UserFormatSetText(Me, [mE])
                    Return [mE].TextValue
                Case Else
                    Return value
            End Select

        End Function

        Private Sub AutoFormatEnter()
            ' Only PadZero and UserFormat change the text here; PadZeroOnly keeps its zeros while
            ' editing.
            If Me.IsAutoFormat = AutoFormatList.None Then Exit Sub

            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then Exit Sub

            ' Textプロパティのデータを取得
            Dim val As String = MyBase.Text

            Select Case Me.IsAutoFormat
                Case AutoFormatList.PadZero
                    If SharedCheck.IsNumber(MyBase.Text) = False Then Exit Sub
                    ' Non-numeric or single-character text is left as it is, so "0" stays "0".
                    If MyBase.Text.Length <= 1 Then Exit Sub

                    ' TrimStart removes leading zeros from every character except the last one,
                    ' which is kept so an all-zero value stays one digit. Example: "00042" gives
                    ' "4" & "2" = "42", and "000" gives "" & "0" = "0".
                    val = MyBase.Text.Substring(0, MyBase.Text.Length - 1).TrimStart("0"c) & MyBase.Text.Substring((MyBase.Text.Length - 1))

                Case AutoFormatList.UserFormat
                    Dim eve As New UserFormatEnterEventArgs(MyBase.Text)
                    RaiseEvent UserFormatEnter(Me, eve)
                    val = eve.TextValue
            End Select

            ' Assigning only when the text differs avoids a needless TextChanged.
            If MyBase.Text <> val Then
                MyBase.Text = val
            End If

            ' MaxLengthの制御(ユーザー自動書式変換の場合)
            Dim newMaxLength As Integer = GetEditMaxLength()
            If newMaxLength <> MyBase.MaxLength Then
                MyBase.MaxLength = newMaxLength
            End If
        End Sub

        Private Sub AutoFormatLeave()

            ' Produces the display form on leaving; the shadowed Text property applies the same
            ' rules on reads and writes.
            If Me.IsAutoFormat = AutoFormatList.None Then Exit Sub

            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then Exit Sub

            Select Case Me.IsAutoFormat
                Case AutoFormatList.PadZero, AutoFormatList.PadZeroOnly
                    If SharedCheck.IsNumber(MyBase.Text) = False Then Exit Sub

                    ' Example: MaxLength 6 and "123" become "000123".
                    MyBase.Text = MyBase.Text.PadLeft(MyBase.MaxLength, "0"c)

                Case AutoFormatList.UserFormat
                    ' MaxLength開放
                    MyBase.MaxLength = Short.MaxValue
                    Dim eve As New UserFormatLeaveEventArgs(MyBase.Text)
                    RaiseEvent UserFormatLeave(Me, eve)
                    MyBase.Text = eve.TextValue
            End Select

        End Sub

        ''' <summary>編集時のMaxLengthプロパティに設定する値を取得</summary>
        Private Function GetEditMaxLength() As Integer
            ' For UserFormat, _baseMaxLength is the last value set through this class's MaxLength,
            ' and 0 means none was set, so the current MaxLength is used instead. Other modes keep
            ' the current value.
            Select Case Me.IsAutoFormat
                Case AutoFormatList.UserFormat
                    Dim ret As Integer = 0
                    If Me._baseMaxLength <> 0 Then
                        ' その時点の設定をレスポンス向上のために採用
                        ret = Me._baseMaxLength
                    Else
                        ' BaseMaxLength処理方法に変更
                        ret = MaxLength
                    End If
                    Return ret
                Case Else
                    Return MyBase.MaxLength
            End Select
        End Function

        ''' <summary>F4キーでのコンボリスト表示を停止</summary>
        ''' <remarks>F4キーでプログラムエラーが発生するため</remarks>
        Private Sub ComboBoxExBase_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            ' Runs from the KeyDown event, after OnKeyDown's own Back/Delete handling.
            If e.KeyData = Keys.F4 Then
                e.Handled = True
            End If
        End Sub

#End Region

        Private Sub _myBindindSource_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _myBindindSource.DataSourceChanged
            ' Swapping the BindingSource's inner source changes the items, so the ValueMember
            ' index is rebuilt.
            CreateValueMember()
        End Sub
    End Class

End Namespace
