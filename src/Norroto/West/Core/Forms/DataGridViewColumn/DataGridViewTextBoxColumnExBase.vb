' Extends the grid's text box column with designer-set options for input length, formatting,
' error, range and uniqueness checks, empty-row judging, linked combo columns and a search action,
' and supplies the column side of the grid interfaces it implements. Most members only hold
' settings; the methods answer interface queries or act on the owning grid. ControlSearchExcute is
' the active path: it ends any open edit and opens a search or calendar window, or asks the grid
' through OnColumnUserControlSearch. It then writes the chosen value into the bound item of the
' current row through the grid's BindingSource, clears and re-runs the cell's error check, and
' reopens editing. Clone copies every extended setting so that copies of the column keep them.
Option Strict On
Option Explicit On 

Imports System.Windows
Imports System.Windows.Forms
Imports Norroto.West.Core.EnumType
Imports Norroto.West.Core.Utility
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.Exceptions

Namespace Norroto.West.Core.Forms.DataGridViewColumn

    ''' <summary>
    ''' Norroto Extend DataGridViewTextBoxColumn Base Class
    ''' </summary>
    ''' <remarks></remarks>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DataGridViewTextBoxColumn))> _
    Public Class DataGridViewTextBoxColumnExBase
        Inherits DataGridViewTextBoxColumn
        Implements IInputGridColumn
        Implements IGridItemLink
        Implements IDeleteEmptyRows
        Implements IControlSearch

#Region "Enum"
        ''' <summary>
        ''' Chosen through IsAutoFormat; this class only stores and clones the choice, and none of
        ''' its own methods read it.
        ''' </summary>
        Public Enum AutoFormatList
            None
            Numeric
            PadZero
            DateYYYYMMDD
            DateYYYYMM
            DateYYMMDD
            DateMMDD
            PadRightSpace
            TrimStartPadRightSpace
            UserFormat
        End Enum

        ''' <summary>
        ''' Chosen through ErrorCheckType; the Numeric member is the one that the IsNumericMinus,
        ''' MaxNumericSeisu, MaxNumericSyosu and range settings refer to in their designer
        ''' descriptions.
        ''' </summary>
        Public Enum ErrorCheckTypeList
            None
            Number
            Numeric
            NarrowChar
            LowerNarrowChar
            UpperNarrowChar
            DateYYYYMMDD
            DateYYYYMM
            DateYYMMDD
            DateMMDD
        End Enum

        ''' <summary>
        ''' Chosen through RangeCheckType and paired with RangeMinValue and RangeMaxValue; the
        ''' default OverToUnder is the first member and so also the enum's zero value.
        ''' </summary>
        Public Enum RangeCheckTypeList
            OverToUnder
            OverToDown
            UpToUnder
            UpToDown
        End Enum
#End Region
#Region "Private Member"
        ''' <summary>
        ''' Backing fields for the designer properties. Each starting value here, down to
        ''' _controlSearchMode, matches the DefaultValue attribute on its property, so the designer
        ''' writes a setting into generated code only when it differs; change both sides together or
        ''' the designer misjudges which settings are defaults.
        ''' </summary>
        Private _isMaxLengthSJis As Boolean = True
        Private _isAutoCast As Boolean = False
        ''' <summary>
        ''' Has no initializer, so it starts at the enum's zero value, ImeMode.NoControl, which is
        ''' the value named by the DefaultValue attribute on ImeMode.
        ''' </summary>
        Private _imeMode As ImeMode
        Private _isAutoFormat As AutoFormatList = AutoFormatList.None
        ''' <summary>
        ''' An empty string means no linked combo column; IsMustLinkExcute derives its answer from
        ''' this field alone.
        ''' </summary>
        Private _linkComboColumnName As String = ""
        Private _cellTabStop As Boolean = True
        Private _isAutoLink As Boolean = False
        Private _isJudgeDeleteEmptyRows As Boolean = True
        ''' <summary>
        ''' The text that a cell value must equal after ToString to count as empty in IsEmptyValue;
        ''' the default empty string also matches a value of Nothing.
        ''' </summary>
        Private _isJudgeDeleteEmptyValue As String = ""
        Private _minInputLength As Integer = 0
        Private _isMaxLengthAutoMove As Boolean = False
        Private _isShortCutInput As Boolean = True
        Private _errorCheckType As ErrorCheckTypeList = ErrorCheckTypeList.None
        Private _isNumericMinus As Boolean = False
        Private _maxNumericSeisu As Integer = 0
        Private _maxNumericSyosu As Integer = 0
        Private _isMustInput As Boolean = False
        ''' <summary>
        ''' Kept as strings so one setting can hold either a numeric or a text bound; an empty
        ''' string stands for no bound on that side.
        ''' </summary>
        Private _rangeMinValue As String = ""
        Private _rangeMaxValue As String = ""
        Private _rangeCheckType As RangeCheckTypeList = RangeCheckTypeList.OverToUnder
        Private _isUniqueInput As Boolean = False

        Private _alignmentHead As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet
        Private _alignmentRows As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet
        Private _showSearchIcon As DataGridViewColumnShowSearchIcon = DataGridViewColumnShowSearchIcon.[Auto]
        Private _controlSearchMode As ControlSearchModeList = ControlSearchModeList.None
        ''' <summary>
        ''' Created with the column, so EasySearchParams is not Nothing unless a derived class
        ''' passes Nothing to SetEasySearchParams. ControlSearchExcute assigns it to the search
        ''' window's EsParams before the dialog opens and afterwards reads IsSearchCancel and
        ''' ResultSelectValue from this field.
        ''' </summary>
        Private _easySearchParams As New EasySearchWindowParams
#End Region

#Region "Public Property"
        ''' <summary>
        ''' The properties in this region are plain get/set pairs over the fields with no
        ''' validation: any value the type allows is kept as given, including negative lengths or
        ''' digit counts and Nothing for the string settings.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("MaxLengthの制御をShift_JISとする場合はTrueを設定してください。"), _
            System.ComponentModel.DefaultValue(True)> _
        Public Property IsMaxLengthSJis() As Boolean
            Get
                Return _isMaxLengthSJis
            End Get
            Set(ByVal value As Boolean)
                _isMaxLengthSJis = value
            End Set
        End Property
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("エラーチェックの動作種別で[ 半角、大／小文字 ]の制約があれば自動変換を行う場合はTrueを設定してください。"), _
            System.ComponentModel.DefaultValue(False)> _
        Public Property IsAutoCast() As Boolean
            Get
                Return _isAutoCast
            End Get
            Set(ByVal value As Boolean)
                _isAutoCast = value
            End Set
        End Property

        ''' <summary>
        ''' Keeps its own value in _imeMode; no method of this class applies it to an editing
        ''' control, and Clone copies it like the other settings.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("IMEモードを設定してください。"), _
            System.ComponentModel.DefaultValue(GetType(ImeMode), "NoControl")> _
        Public Overloads Property ImeMode() As ImeMode
            Get
                Return _imeMode
            End Get
            Set(ByVal value As ImeMode)
                _imeMode = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("設定した内容で自動的に書式を変換して表示内容を取得／設定します。"), _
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
        ''' Feeds IsMustLinkExcute: any non-empty name makes it return True, whether or not a column
        ''' of that name exists in the grid.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("このセルに入力された内容に連動するコンボスタイルが設定されている列の名前を取得／設定します。"), _
            System.ComponentModel.DefaultValue("")> _
        Public Property LinkComboColumnName() As String
            Get
                Return _linkComboColumnName
            End Get
            Set(ByVal value As String)
                _linkComboColumnName = value
            End Set
        End Property

        ''' <summary>
        ''' CellTabStop, IsAutoLink, IsJudgeDeleteEmptyRows and IsJudgeDeleteEmptyValue implement
        ''' interface members, so the grid can read them through IInputGridColumn, IGridItemLink and
        ''' IDeleteEmptyRows without knowing this column type.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("Enterキー押下時のセルTabStop情報を設定します。"), _
            System.ComponentModel.DefaultValue(True)> _
        Public Property CellTabStop() As Boolean Implements IInputGridColumn.CellTabStop
            Get
                Return _cellTabStop
            End Get
            Set(ByVal value As Boolean)
                _cellTabStop = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("データソースの変更時なども自動的に連動処理を実行するかを取得／設定します。"), _
            System.ComponentModel.DefaultValue(False)> _
        Public Property IsAutoLink() As Boolean Implements IGridItemLink.IsAutoLink
            Get
                Return _isAutoLink
            End Get
            Set(ByVal value As Boolean)
                _isAutoLink = value
            End Set
        End Property

        ''' <summary>
        ''' Setting False makes IsEmptyValue answer True for every value of this column, whatever
        ''' IsJudgeDeleteEmptyValue holds.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("自動行削除の判定値とする場合はTrueを設定してください。"), _
            System.ComponentModel.DefaultValue(True)> _
        Public Property IsJudgeDeleteEmptyRows() As Boolean Implements IDeleteEmptyRows.IsJudgeDeleteEmptyRows
            Get
                Return _isJudgeDeleteEmptyRows
            End Get
            Set(ByVal value As Boolean)
                _isJudgeDeleteEmptyRows = value
            End Set
        End Property

        ''' <summary>
        ''' Compared with the cell value's ToString in IsEmptyValue, so it must be written exactly
        ''' as the value prints, for example "0" for an Integer zero, not "00" or "0.0".
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("自動行削除で未入力と判断される値を設定してください。"), _
            System.ComponentModel.DefaultValue("")> _
        Public Property IsJudgeDeleteEmptyValue() As String Implements IDeleteEmptyRows.IsJudgeDeleteEmptyValue
            Get
                Return _isJudgeDeleteEmptyValue
            End Get
            Set(ByVal value As String)
                _isJudgeDeleteEmptyValue = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("最小入力桁数を設定します。"), _
            System.ComponentModel.DefaultValue(0)> _
        Public Property MinInputLength() As Integer
            Get
                Return _minInputLength
            End Get
            Set(ByVal value As Integer)
                _minInputLength = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("最大桁数が入力された場合に自動的に移動する場合はTrueを設定してください。"), _
            System.ComponentModel.DefaultValue(False)> _
        Public Property IsMaxLengthAutoMove() As Boolean
            Get
                Return _isMaxLengthAutoMove
            End Get
            Set(ByVal value As Boolean)
                _isMaxLengthAutoMove = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 動作"), _
            System.ComponentModel.Description("IsAutoFormatプロパティが指定されている場合にショートカット入力をサポートする場合はTrueを設定してください。現在は、日付のショートカット入力のみ対応しており、ローカル日付を使用して01や0201と入力すると20090201などと入力可能になります。"), _
            System.ComponentModel.DefaultValue(True)> _
        Public Property IsShortCutInput() As Boolean
            Get
                Return _isShortCutInput
            End Get
            Set(ByVal value As Boolean)
                _isShortCutInput = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
            System.ComponentModel.Description("エラーチェックの動作を設定します。設定値の詳しい内容は、[ Norroto.West.Core.Forms.DataGridViewColumn.DataGridViewTextBoxColumnExBase.ErrorCheckTypeList ]を参照してください。"), _
            System.ComponentModel.DefaultValue(GetType(ErrorCheckTypeList), "None")> _
        Public Property ErrorCheckType() As ErrorCheckTypeList
            Get
                Return _errorCheckType
            End Get
            Set(ByVal value As ErrorCheckTypeList)
                _errorCheckType = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
            System.ComponentModel.Description("エラーチェックでNumericが選択されている場合にマイナスを許可する場合はTrueを設定します。"), _
            System.ComponentModel.DefaultValue(False)> _
        Public Property IsNumericMinus() As Boolean
            Get
                Return _isNumericMinus
            End Get
            Set(ByVal value As Boolean)
                _isNumericMinus = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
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

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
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

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
            System.ComponentModel.Description("必須入力チェックを行うかを設定します。必須チェックを行う場合はTrueに設定してください。"), _
            System.ComponentModel.DefaultValue(False)> _
        Public Property IsMustInput() As Boolean
            Get
                Return _isMustInput
            End Get
            Set(ByVal value As Boolean)
                _isMustInput = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given; nothing in this class parses it, so text that is not a number is
        ''' accepted here even when ErrorCheckType is Numeric.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
            System.ComponentModel.Description("入力可能な最小値を設定します。未入力の場合は最小値なしとみなします。また、[ ErrorCheckType = Numeric ]とされている場合は数値として比較を行います。"), _
            System.ComponentModel.DefaultValue("")> _
        Public Property RangeMinValue() As String
            Get
                Return _rangeMinValue
            End Get
            Set(ByVal value As String)
                _rangeMinValue = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
            System.ComponentModel.Description("入力可能な最大値を設定します。未入力の場合は最大値なしとみなします。また、[ ErrorCheckType = Numeric ]とされている場合は数値として比較を行います。"), _
            System.ComponentModel.DefaultValue("")> _
        Public Property RangeMaxValue() As String
            Get
                Return _rangeMaxValue
            End Get
            Set(ByVal value As String)
                _rangeMaxValue = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
            System.ComponentModel.Description("範囲チェックの種別を設定します(以上、以下など)。"), _
            System.ComponentModel.DefaultValue(GetType(RangeCheckTypeList), "OverToUnder")> _
        Public Property RangeCheckType() As RangeCheckTypeList
            Get
                Return _rangeCheckType
            End Get
            Set(ByVal value As RangeCheckTypeList)
                _rangeCheckType = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - エラーチェック"), _
            System.ComponentModel.Description("ユニークな値の入力を行うか設定します。Trueを設定するとこの列で何か入力があり、その入力が他の行で入力された値と同じならエラーとします。また、このエラーチェックはユーザーが入力したタイミングだけでチェックを行うので[ DataGrivView.IsDupeInput ]プロパティで同様のチェックを設定する必要があります。"), _
            System.ComponentModel.DefaultValue(False)> _
        Public Property IsUniqueInput() As Boolean
            Get
                Return _isUniqueInput
            End Get
            Set(ByVal value As Boolean)
                _isUniqueInput = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 表示"), _
            System.ComponentModel.Description("ヘッダの表示位置を設定します。"), _
            System.ComponentModel.DefaultValue(GetType(DataGridViewContentAlignment), "NotSet")> _
        Public Property AlignmentHead() As DataGridViewContentAlignment
            Get
                Return _alignmentHead
            End Get
            Set(ByVal value As DataGridViewContentAlignment)
                _alignmentHead = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 表示"), _
            System.ComponentModel.Description("ヘッダ以外の表示位置を設定します。"), _
            System.ComponentModel.DefaultValue(GetType(DataGridViewContentAlignment), "NotSet")> _
        Public Property AlignmentRows() As DataGridViewContentAlignment
            Get
                Return _alignmentRows
            End Get
            Set(ByVal value As DataGridViewContentAlignment)
                _alignmentRows = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 表示"), _
            System.ComponentModel.Description("検索アイコンの表示方法を設定します。"), _
            System.ComponentModel.DefaultValue(GetType(DataGridViewColumnShowSearchIcon), "Auto")> _
        Public Property ShowSearchIcon() As DataGridViewColumnShowSearchIcon
            Get
                Return _showSearchIcon
            End Get
            Set(ByVal value As DataGridViewColumnShowSearchIcon)
                _showSearchIcon = value
            End Set
        End Property

        ''' <summary>
        ''' Selects the branch of ControlSearchExcute: EasySearch, CalendarSearch or UserSearch. The
        ''' default None, like any other value, makes ControlSearchExcute throw a BaseException
        ''' after it has ended the edit and set its temporary grid and form flags.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
            System.ComponentModel.Category("Extend - 検索"), _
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
        ''' Read-only with Content serialization: the designer writes the members of the existing
        ''' object rather than assigning a new one, so no public setter is needed.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Extend - 検索"), _
       System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content), _
        System.ComponentModel.Description("検索画面とのやり取りに使用するパラメータを設定してください。")> _
        Public ReadOnly Property EasySearchParams() As EasySearchWindowParams Implements IControlSearch.EasySearchParams
            Get
                Return _easySearchParams
            End Get
        End Property

        ''' <summary>
        ''' Hidden from the property grid and write-only; it is the only way, for Clone and derived
        ''' classes, to replace the object behind the read-only EasySearchParams.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
       Protected WriteOnly Property SetEasySearchParams() As EasySearchWindowParams
            Set(ByVal value As EasySearchWindowParams)
                _easySearchParams = value
            End Set
        End Property

#End Region

#Region "Public Event"
        ''' <summary>
        ''' Implemented privately, so these are reachable only through IControlSearch;
        ''' ControlSearchExcute reports search progress through the grid's OnColumnControlSearching,
        ''' OnColumnControlSearched and OnColumnUserControlSearch calls, not by raising these
        ''' events.
        ''' </summary>
        Private Event ControlSearching(ByVal sender As Object, ByVal e As ControlSearchingEventArgs) Implements IControlSearch.ControlSearching
        Private Event ControlSearched(ByVal sender As Object, ByVal e As ControlSearchedEventArgs) Implements IControlSearch.ControlSearched
        Private Event UserControlSearch(ByVal sender As Object, ByVal e As UserControlSearchEventArgs) Implements IControlSearch.UserControlSearch

#End Region

#Region "Protected/Internal Method"
        ''' <summary>検索アイコンのイベントハンドラ処理を設定します</summary>
        ''' <param name="ctl"></param>
        ''' <remarks>LabelExBaseを継承したコントロールに記述してください</remarks>
        Protected Friend Sub SearchIconClickAddHandler(ByVal ctl As LabelExBase) Implements IControlSearch.SearchIconClickAddHandler
        End Sub

#End Region

#Region " Public Method "

        ''' <summary>
        ''' Returns True exactly when a link column name is set. VB string comparison with = treats
        ''' Nothing as equal to the empty string, so a name of Nothing also returns False.
        ''' </summary>
        Public Function IsMustLinkExcute() As Boolean Implements Intfs.IGridItemLink.IsMustLinkExcute
            If Me._linkComboColumnName = "" Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Answers, for automatic empty-row deletion, whether this column's value counts as empty.
        ''' When the column is excluded from the judgement it answers True for any value. Otherwise
        ''' the value is turned into text and compared with IsJudgeDeleteEmptyValue. Example: with
        ''' the judge value "0", an Integer 0 gives "0" and returns True, while Nothing gives "" and
        ''' returns False; with the default empty judge value, Nothing, DBNull.Value and "" all
        ''' return True.
        ''' </summary>
        Public Function IsEmptyValue(ByVal value As Object) As Boolean Implements Intfs.IDeleteEmptyRows.IsEmptyValue
            '自動行削除判定使用しない場合は無条件の空文字列の場合削除せずTrueを返却する
            If Me.IsJudgeDeleteEmptyRows = False Then
                Return True
            End If

            ' Starts empty so that Nothing is judged as the empty string instead of failing on
            ' ToString; DBNull.Value also prints as an empty string.
            Dim judgeValue As String = ""
            If value IsNot Nothing Then
                judgeValue = value.ToString
            End If

            If judgeValue = Me.IsJudgeDeleteEmptyValue Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Runs the search chosen by ControlSearchMode for the grid's current cell and writes the
        ''' result into the bound data. The column must sit in a DataGridViewExBase on a FormExBase;
        ''' both casts run before the Try, so a failed cast throws before any flag is set. Each
        ''' branch that gets a value follows one order: write it through the BindingSource, commit
        ''' with bind.EndEdit and then dgv.EndEdit, clear and re-check the cell's errors, raise the
        ''' searched notification where the branch has one, and reopen the editor.
        ''' </summary>
        Public Sub ControlSearchExcute() Implements Intfs.IControlSearch.ControlSearchExcute
            Dim dgv As DataGridViewExBase = CType(Me.DataGridView, DataGridViewExBase)
            Dim f As FormExBase = CType(dgv.FindForm, FormExBase)

            ' Any open edit is ended first, so the editing control is not active while the window
            ' is shown and the bound item is rewritten.
            If (dgv.CurrentCell IsNot Nothing) AndAlso (dgv.CurrentCell.IsInEditMode) Then
                dgv.EndEdit()
            End If

            ' The wait cursor, CellEnterForceNoEdit and SuspendEnterErrorToolTip are set here and
            ' reset by the Finally on every exit, including a cancelled window and each
            ' BaseException thrown below.
            Try
                Cursor.Current = Cursors.WaitCursor
                dgv.CellEnterForceNoEdit = True
                f.SuspendEnterErrorToolTip = True

                Select Case Me._controlSearchMode
                    Case ControlSearchModeList.EasySearch
                        ' Raised before the window opens, with this column as its argument.
                        Dim le As New ColumnControlSearchingEventArgs(Me)
                        dgv.OnColumnControlSearching(le)
                        ' Using disposes the modal window after its result has been read, on both
                        ' the cancel and the success path.
                        Using w As New EasySearchWindow
                            w.EsParams = Me._easySearchParams
                            f.ErrorPopupHide()
                            ' ShowDialog blocks until the window closes, and the window is owned
                            ' by the grid's form.
                            w.ShowDialog(Me.DataGridView.FindForm)

                            ' When the window reports a cancel, nothing is written, the errors are
                            ' not re-checked and the searched notification is not raised.
                            If Me._easySearchParams.IsSearchCancel = False Then
                                ' The target column comes from the current cell address, not from
                                ' Me; the value is written under that column's DataPropertyName.
                                Dim currentAddress As Point = dgv.CurrentCellAddress
                                Dim column As System.Windows.Forms.DataGridViewColumn = dgv.Columns(currentAddress.X)

                                ' Only a BindingSource data source is supported; any other source,
                                ' including Nothing, reaches the BaseException below after the
                                ' window has already closed.
                                If (dgv.DataSource IsNot Nothing) AndAlso (TypeOf (dgv.DataSource) Is BindingSource) Then
                                    Dim bind As BindingSource = CType(dgv.DataSource, BindingSource)

                                    ' On the grid's new row the last item of the BindingSource is
                                    ' replaced by a fresh AddNew item that receives the value, and
                                    ' the grid is pointed back at the same cell address.
                                    If (dgv.CurrentRow.IsNewRow) AndAlso (dgv.AllowUserToAddRows) Then
                                        '追加行で検索が実行された場合は、追加行をBindingSourceの追加して行末に移動する
                                        Try
                                            ' Turning off adding rows makes the grid drop its own
                                            ' new row while the list changes; the Finally turns it
                                            ' back on, restoring the True value that this branch
                                            ' checked on entry.
                                            dgv.AllowUserToAddRows = False '制御をかけないと３とおり

                                            ' Example: with Count 4, RemoveAt(3) drops the last
                                            ' item and AddNew appends a new one back at index 3,
                                            ' the row index that currentAddress.Y is later used
                                            ' for.
                                            bind.RemoveAt(bind.Count - 1)
                                            '行末を削除する
                                            Dim obj As Object = bind.AddNew()

                                            ' The reflection helper is given the new item, the
                                            ' column's DataPropertyName and the window's
                                            ' ResultSelectValue.
                                            SharedReflection.SetProperty(obj, column.DataPropertyName, Me._easySearchParams.ResultSelectValue)

                                            ' BindingSource.EndEdit commits the pending AddNew
                                            ' item before the grid ends its own edit.
                                            bind.EndEdit()
                                            '末行に移動されたのでCurrentCellを修正する必要がある
                                            dgv.EndEdit()
                                            ' Passed the original row index, which after RemoveAt
                                            ' and AddNew holds the item that has just received the
                                            ' value.
                                            dgv.OnDefaultValuesNeededForce(currentAddress.Y)

                                            dgv.CurrentCell = dgv(currentAddress.X, currentAddress.Y)
                                        Finally
                                            ' Runs even when the reflection call or a commit
                                            ' throws, so the grid gets its new row back on every
                                            ' path out of this block.
                                            dgv.AllowUserToAddRows = True
                                            f.SuspendEnterErrorToolTip = False
                                        End Try
                                    Else
                                        ' Away from the new row, the value goes to bind.Current,
                                        ' the BindingSource's current item, and is committed in
                                        ' the same order.
                                        SharedReflection.SetProperty(bind.Current, column.DataPropertyName, Me._easySearchParams.ResultSelectValue)

                                        bind.EndEdit()
                                        dgv.EndEdit()
                                    End If
                                Else
                                    Throw New BaseException("簡易検索ではDataGridView.DataSourceにBindingSourceを設定する必要があります", False)
                                End If
                                ' Reached only after a successful write; the tooltip suppression
                                ' is lifted here, before the error check, rather than waiting for
                                ' the Finally.
                                f.SuspendEnterErrorToolTip = False
                                f.ErrorPopupHide()
                                ' The cell's old error is cleared first; ErrorCheckCell then gets
                                ' the current column, row and True, and when it returns False the
                                ' current cell is passed to OnCellUserEditError.
                                dgv.ErrorClearCell(dgv.CurrentCell)
                                If dgv.ErrorCheckCell(dgv.CurrentCellAddress.X, dgv.CurrentCellAddress.Y, True) = False Then
                                    Dim eue As New CellUserEditErrorEventArgs(dgv.CurrentCell)
                                    dgv.OnCellUserEditError(eue)
                                End If

                                ' The searched notification carries this column and the parameter
                                ' object that holds the chosen result.
                                Dim le2 As New ColumnControlSearchedEventArgs(Me, Me._easySearchParams)
                                dgv.OnColumnControlSearched(le2)
                                ' BeginEdit(True) reopens the editor with all of its text
                                ' selected.
                                dgv.BeginEdit(True)
                            End If

                        End Using

                    ' Calendar branch: it casts DataSource before the window opens, but a missing
                    ' source, which leaves bind as Nothing, is rejected only after a date has been
                    ' chosen.
                    Case ControlSearchModeList.CalendarSearch
                        Dim le As New ColumnControlSearchingEventArgs(Me)
                        dgv.OnColumnControlSearching(le)
                        Using w As New CalendarWindow
                            Dim currentAddress As Point = dgv.CurrentCellAddress
                            Dim column As System.Windows.Forms.DataGridViewColumn = dgv.Columns(currentAddress.X)
                            Dim bind As BindingSource = CType(dgv.DataSource, BindingSource)

                            If (dgv.CurrentRow.IsNewRow) AndAlso (dgv.AllowUserToAddRows) Then
                                'カレンダー画面用の初期化パラメータは何もセットしない
                            Else
                                '編集セルの値が設定されている場合、その値を初期値に設定する
                                If dgv.CurrentCell.Value IsNot Nothing Then
                                    ' For an existing row the cell's text seeds the calendar:
                                    ' slashes are removed, the text goes through
                                    ' SharedFormat.DateYmdF, and InitDateToDate is set only when
                                    ' DateTime.TryParse accepts the result. For example,
                                    ' "2009/02/01" becomes "20090201" before the format call; text
                                    ' that does not parse, or a new row, leaves InitDateToDate
                                    ' unset.
                                    Dim s As String = SharedFormat.DateYmdF(dgv.CurrentCell.Value.ToString.Replace("/", ""))
                                    ' Nothing for a DateTime is DateTime.MinValue; it is used only
                                    ' after TryParse succeeds and has overwritten it.
                                    Dim dt As DateTime = Nothing
                                    If DateTime.TryParse(s, dt) Then
                                        w.InitDateToDate = dt
                                    End If
                                End If
                            End If
                            f.ErrorPopupHide()
                            w.ShowDialog(Me.DataGridView.FindForm)

                            ' When IsDateSelect is False, nothing is written, checked or raised.
                            If w.IsDateSelect Then
                                If bind Is Nothing Then
                                    Throw New BaseException("カレンダー検索ではDataGridView.DataSourceにBindingSourceを設定する必要があります", False)
                                End If
                                If (dgv.CurrentRow.IsNewRow) AndAlso (dgv.AllowUserToAddRows) Then
                                    '追加行で検索が実行された場合は、追加行をBindingSourceの追加して行末に移動する
                                    Try
                                        dgv.AllowUserToAddRows = False '制御をかけないと３とおり

                                        bind.RemoveAt(bind.Count - 1)
                                        '行末を削除する
                                        Dim obj As Object = bind.AddNew()

                                        ' The window's SelectDateToString is written in the same
                                        ' way as the easy-search result.
                                        SharedReflection.SetProperty(obj, column.DataPropertyName, w.SelectDateToString)

                                        bind.EndEdit()
                                        '末行に移動されたのでCurrentCellを修正する必要がある
                                        dgv.EndEdit()
                                        dgv.OnDefaultValuesNeededForce(currentAddress.Y)
                                        dgv.CurrentCell = dgv(currentAddress.X, currentAddress.Y)
                                    Finally
                                        dgv.AllowUserToAddRows = True
                                    End Try
                                Else
                                    SharedReflection.SetProperty(bind.Current, column.DataPropertyName, w.SelectDateToString)

                                    bind.EndEdit()
                                    dgv.EndEdit()
                                End If
                                f.SuspendEnterErrorToolTip = False
                                f.ErrorPopupHide()
                                dgv.ErrorClearCell(dgv.CurrentCell)
                                If dgv.ErrorCheckCell(dgv.CurrentCellAddress.X, dgv.CurrentCellAddress.Y, True) = False Then
                                    Dim eue As New CellUserEditErrorEventArgs(dgv.CurrentCell)
                                    dgv.OnCellUserEditError(eue)
                                End If

                                ' _easySearchParams is passed here as well; the chosen date is not
                                ' part of the notification's arguments.
                                Dim le2 As New ColumnControlSearchedEventArgs(Me, Me._easySearchParams)
                                dgv.OnColumnControlSearched(le2)
                                dgv.BeginEdit(True)
                            End If
                        End Using

                    ' User branch: it raises no ColumnControlSearching notification and opens no
                    ' window; the value is taken from pare.SearchValue after
                    ' OnColumnUserControlSearch returns, unless Cancel has been set.
                    Case ControlSearchModeList.UserSearch
                        f.ErrorPopupHide()
                        Dim pare As New ColumnUserControlSearchEventArgs(Me)
                        dgv.OnColumnUserControlSearch(pare)
                        If pare.Cancel = False Then
                            Dim currentAddress As Point = dgv.CurrentCellAddress
                            Dim column As System.Windows.Forms.DataGridViewColumn = dgv.Columns(currentAddress.X)

                            If (dgv.DataSource IsNot Nothing) AndAlso (TypeOf (dgv.DataSource) Is BindingSource) Then
                                Dim bind As BindingSource = CType(dgv.DataSource, BindingSource)

                                If (dgv.CurrentRow.IsNewRow) AndAlso (dgv.AllowUserToAddRows) Then
                                    '追加行で検索が実行された場合は、追加行をBindingSourceの追加して行末に移動する
                                    Try
                                        dgv.AllowUserToAddRows = False '制御をかけないと３とおり

                                        bind.RemoveAt(bind.Count - 1)
                                        '行末を削除する
                                        Dim obj As Object = bind.AddNew()

                                        SharedReflection.SetProperty(obj, column.DataPropertyName, pare.SearchValue)

                                        bind.EndEdit()
                                        '末行に移動されたのでCurrentCellを修正する必要がある
                                        dgv.EndEdit()
                                        dgv.OnDefaultValuesNeededForce(currentAddress.Y)

                                        dgv.CurrentCell = dgv(currentAddress.X, currentAddress.Y)
                                    Finally
                                        dgv.AllowUserToAddRows = True
                                        f.SuspendEnterErrorToolTip = False
                                    End Try
                                Else
                                    SharedReflection.SetProperty(bind.Current, column.DataPropertyName, pare.SearchValue)
                                    bind.EndEdit()
                                    dgv.EndEdit()
                                End If
                            Else
                                Throw New BaseException("プロジェクト独自の検索ではDataGridView.DataSourceにBindingSourceを設定する必要があります", False)
                            End If
                            f.SuspendEnterErrorToolTip = False
                            f.ErrorPopupHide()
                            dgv.ErrorClearCell(dgv.CurrentCell)
                            If dgv.ErrorCheckCell(dgv.CurrentCellAddress.X, dgv.CurrentCellAddress.Y, True) = False Then
                                Dim eue As New CellUserEditErrorEventArgs(dgv.CurrentCell)
                                dgv.OnCellUserEditError(eue)
                            End If
                            ' This branch raises no searched notification before reopening the
                            ' editor.
                            dgv.BeginEdit(True)

                        End If

                    ' None lands here, so a search mode must be set before ControlSearchExcute is
                    ' called; no searching notification has been raised, and the Finally still
                    ' resets the cursor and the flags.
                    Case Else
                        '上記以外は異常とする
                        Throw New BaseException("DataGridViewTextBoxColumnExBase.ControlSearchModeには[ " & Me._controlSearchMode.ToString & "] は使用できません。", False)
                End Select
            Finally
                ' Runs on every exit, including exceptions from the windows, the reflection
                ' helper, the commits or the BaseException throws.
                dgv.CellEnterForceNoEdit = False
                f.SuspendEnterErrorToolTip = False
                Cursor.Current = Cursors.Default
            End Try
        End Sub


        ''' <summary>
        ''' MyBase.Clone creates an instance of the runtime type and copies only the base column's
        ''' state, which is why the cast also works for derived classes. Each extended setting is
        ''' copied here; a setting left out would come back at its field default in the copy.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim dst As DataGridViewTextBoxColumnExBase = CType(MyBase.Clone, DataGridViewTextBoxColumnExBase)
            dst.IsMaxLengthSJis = Me.IsMaxLengthSJis
            dst.IsAutoCast = Me.IsAutoCast
            dst.ImeMode = Me.ImeMode
            dst.IsAutoFormat = Me.IsAutoFormat
            dst.LinkComboColumnName = Me.LinkComboColumnName
            dst.CellTabStop = Me.CellTabStop
            dst.IsAutoLink = Me.IsAutoLink
            dst.IsJudgeDeleteEmptyRows = Me.IsJudgeDeleteEmptyRows
            dst.IsJudgeDeleteEmptyValue = Me.IsJudgeDeleteEmptyValue
            ' These three read the backing fields directly, which give the same values as their
            ' properties.
            dst.MinInputLength = Me._minInputLength
            dst.IsMaxLengthAutoMove = Me._isMaxLengthAutoMove
            dst.IsShortCutInput = Me._isShortCutInput
            dst.ErrorCheckType = Me.ErrorCheckType
            dst.IsNumericMinus = Me.IsNumericMinus
            dst.MaxNumericSeisu = Me.MaxNumericSeisu
            dst.MaxNumericSyosu = Me.MaxNumericSyosu
            dst.IsMustInput = Me.IsMustInput
            dst.RangeMinValue = Me.RangeMinValue
            dst.RangeMaxValue = Me.RangeMaxValue
            dst.RangeCheckType = Me.RangeCheckType
            dst.IsUniqueInput = Me.IsUniqueInput
            dst.AlignmentHead = Me.AlignmentHead
            dst.AlignmentRows = Me.AlignmentRows
            dst.ShowSearchIcon = Me.ShowSearchIcon
            dst.ControlSearchMode = Me.ControlSearchMode
            ' EasySearchParams is read-only, so a copy of it is set through the protected
            ' write-only property.
            dst.SetEasySearchParams = Me.EasySearchParams.Clone()

            ' A derived class with settings of its own needs a Clone override that calls this one
            ' and then copies those settings.
            Return dst
        End Function
#End Region

    End Class

End Namespace
