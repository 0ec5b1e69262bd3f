' Provides a DataGridView combo-box column with extra designer-visible settings: Enter-key tab
' stop, a linked text column, empty-row judgement, mandatory selection, multi-column display,
' drop-down style and search behaviour. The settings are mostly stored as-is, and Clone carries
' every one of them over to copied columns. ControlSearchExcute runs the search flow. It ends the
' current edit and raises suppression flags on the owning grid and form. It then either shows the
' easy search window or lets the grid's handlers search. The chosen value is written into the
' bound item through reflection, the cell is re-validated, and editing is reopened. The column
' must sit in a DataGridViewExBase on a FormExBase whose DataSource is a BindingSource.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports Norroto.West.Core.Utility
Imports Norroto.West.Core.Exceptions
Imports Norroto.West.Core.Intfs

Namespace Norroto.West.Core.Forms.DataGridViewColumn

    ''' <summary>
    ''' コンボボックス列
    ''' </summary>
    <ToolboxBitmap(GetType(DataGridViewComboBoxColumn))> _
    Public Class DataGridViewComboBoxColumnExBase
        Inherits DataGridViewComboBoxColumn
        Implements IInputGridColumn, IGridItemLink, IDeleteEmptyRows, IControlSearch

        ' [共通]
        Private _cellTabStop As Boolean = True
        ' [GridItemLink]
        Private _linkTextColumnName As String = ""
        ''' <summary>
        ''' Only stored, returned through IGridItemLink.IsAutoLink and copied by Clone; nothing else
        ''' in this class reads it.
        ''' </summary>
        Private _isAutoLink As Boolean = False
        ' [DeleteEmptyRows]
        Private _isJudgeDeleteEmptyRows As Boolean = True
        ''' <summary>
        ''' Compared as a string with each cell value in IsEmptyValue; with the default "" a Nothing
        ''' value or an empty string counts as empty.
        ''' </summary>
        Private _isJudgeDeleteEmptyValue As String = ""
        ' [MustSelect]
        Private _isMustSelect As Boolean = True

        ' [マルチカラム]
        Private _isMultiColumn As Boolean = False
        ''' <summary>
        ''' Each of the four settings objects exists from construction, so the getters return a
        ''' usable instance unless a caller assigns Nothing.
        ''' </summary>
        Private _multiColumnSetting1 As New ComboMultiColumnSetting
        Private _multiColumnSetting2 As New ComboMultiColumnSetting
        Private _multiColumnSetting3 As New ComboMultiColumnSetting
        Private _multiColumnSetting4 As New ComboMultiColumnSetting
        Private _dropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDownList
        ' [検索]
        Private _showSearchIcon As EnumType.DataGridViewColumnShowSearchIcon = EnumType.DataGridViewColumnShowSearchIcon.Auto
        ''' <summary>
        ''' Selects the branch in ControlSearchExcute; the default None falls into Case Else there,
        ''' so running a search without changing this throws.
        ''' </summary>
        Private _controlSearchMode As EnumType.ControlSearchModeList = EnumType.ControlSearchModeList.None
        ''' <summary>
        ''' Shared with EasySearchWindow during an easy search: SearchDataSource is set before the
        ''' dialog opens, and IsSearchCancel and ResultSelectValue are read back from this same
        ''' object after it closes.
        ''' </summary>
        Private _easySearchParams As New EasySearchWindowParams


        Private Event ControlSearching As IControlSearch.ControlSearchingEventHandler Implements IControlSearch.ControlSearching
        Private Event ControlSearched As IControlSearch.ControlSearchedEventHandler Implements IControlSearch.ControlSearched
        Private Event UserControlSearch As IControlSearch.UserControlSearchEventHandler Implements IControlSearch.UserControlSearch

#Region "Propety::ComboBoxEx"

        <Description("Enterキー押下時のセルTabStop情報を設定します。")> _
        <DefaultValue(True)> _
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        Public Property CellTabStop() As Boolean Implements IInputGridColumn.CellTabStop
            Set(ByVal value As Boolean)
                _cellTabStop = value
            End Set
            Get
                Return _cellTabStop
            End Get
        End Property

        ''' <summary>
        ''' IsMustLinkExcute reports True exactly when this name is non-empty.
        ''' </summary>
        <Description("このセルに入力された内容に連動するテキストスタイルが設定されている列の名前を取得／設定します。")> _
        <DefaultValue("")> _
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        Public Property LinkTextColumnName() As String
            Set(ByVal value As String)
                _linkTextColumnName = value
            End Set
            Get
                Return _linkTextColumnName
            End Get
        End Property

        ''' <summary>
        ''' データソースの変更時なども自動的に連動処理を実行するかを取得／設定します
        ''' </summary>
        <Description("データソースの変更時なども自動的に連動処理を実行するかを取得／設定します。")> _
        <DefaultValue(False)> _
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        Public Property IsAutoLink() As Boolean Implements IGridItemLink.IsAutoLink
            Set(ByVal value As Boolean)
                _isAutoLink = value
            End Set
            Get
                Return _isAutoLink
            End Get
        End Property

        ''' <summary>
        ''' 行の必須入力チェックを行った際に、空欄判定後に行削除をするか設定します
        ''' </summary>
        ''' <remarks>このプロパティがTrueの場合は、行の必須入力チェックで必須エラーがでた場合に行を削除します</remarks>
        <Description("自動行削除の判定値とする場合はTrueを設定してください。")> _
        <DefaultValue(True)> _
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        Public Property IsJudgeDeleteEmptyRows() As Boolean Implements IDeleteEmptyRows.IsJudgeDeleteEmptyRows
            Set(ByVal value As Boolean)
                ' When False, IsEmptyValue returns True for every value, including filled ones,
                ' without looking at IsJudgeDeleteEmptyValue.
                _isJudgeDeleteEmptyRows = value
            End Set
            Get
                Return _isJudgeDeleteEmptyRows
            End Get
        End Property

        ''' <summary>
        ''' 自動行削除時に未入力と判断される値を取得／設定します
        ''' </summary>
        ''' <remarks>行の必須入力チェックで空欄と判定する値を設定します</remarks>
        <Description("自動行削除で未入力と判断される値を設定してください。")> _
        <DefaultValue("")> _
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        Public Property IsJudgeDeleteEmptyValue() As String Implements IDeleteEmptyRows.IsJudgeDeleteEmptyValue
            Set(ByVal value As String)
                _isJudgeDeleteEmptyValue = value
            End Set
            Get
                Return _isJudgeDeleteEmptyValue
            End Get
        End Property

        ''' <summary>
        ''' 必須選択チェックを行うかを設定します
        ''' </summary>
        <Description("必須選択チェックを行うかを設定します。必須チェックを行う場合はTrueに設定してください。")> _
        <DefaultValue(True)> _
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        Public Property IsMustSelect() As Boolean
            Set(ByVal value As Boolean)
                _isMustSelect = value
            End Set
            Get
                Return _isMustSelect
            End Get
        End Property

        ''' <summary>
        ''' マルチカラムを使用するか設定／取得します
        ''' </summary>
        <Description("マルチカラムを使用する場合はTrueを指定します。このプロパティを使用する場合は、[ DrawMode = OwnerDrawFixed ]に設定してください")> _
        <DefaultValue(False)> _
        <Category("Extend - マルチカラム")> _
        <Browsable(True)> _
        Public Property IsMultiColumn() As Boolean
            Set(ByVal value As Boolean)
                _isMultiColumn = value
            End Set
            Get
                Return _isMultiColumn
            End Get
        End Property

        ''' <summary>
        ''' Content serialization makes the designer write the members of the existing settings
        ''' object instead of assigning a new one, which is why each field is created with New.
        ''' </summary>
        <Description("マルチカラムを使用する場合の設定情報(１)です。１から順に設定してください")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Category("Extend - マルチカラム")> _
        <Browsable(True)> _
        Public Property MultiColumnSetting1() As ComboMultiColumnSetting
            Set(ByVal value As ComboMultiColumnSetting)
                _multiColumnSetting1 = value
            End Set
            Get
                Return _multiColumnSetting1
            End Get
        End Property

        <Description("マルチカラムを使用する場合の設定情報(２)です。１から順に設定してください")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Category("Extend - マルチカラム")> _
        <Browsable(True)> _
        Public Property MultiColumnSetting2() As ComboMultiColumnSetting
            Set(ByVal value As ComboMultiColumnSetting)
                _multiColumnSetting2 = value
            End Set
            Get
                Return _multiColumnSetting2
            End Get
        End Property

        <Description("マルチカラムを使用する場合の設定情報(３)です。１から順に設定してください")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Category("Extend - マルチカラム")> _
        <Browsable(True)> _
        Public Property MultiColumnSetting3() As ComboMultiColumnSetting
            Set(ByVal value As ComboMultiColumnSetting)
                _multiColumnSetting3 = value
            End Set
            Get
                Return _multiColumnSetting3
            End Get
        End Property

        <Description("マルチカラムを使用する場合の設定情報(４)です。１から順に設定してください")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Category("Extend - マルチカラム")> _
        <Browsable(True)> _
        Public Property MultiColumnSetting4() As ComboMultiColumnSetting
            Set(ByVal value As ComboMultiColumnSetting)
                _multiColumnSetting4 = value
            End Set
            Get
                Return _multiColumnSetting4
            End Get
        End Property
#End Region

        ''' <summary>
        ''' コンボボックスのスタイルを設定します
        ''' </summary>
        <Description("コンボボックスのスタイルを設定します。")> _
        <DefaultValue(GetType(System.Windows.Forms.ComboBoxStyle), "DropDownList")> _
        <Category("Extend - 表示")> _
        <Browsable(True)> _
        Public Property DropDownStyle() As ComboBoxStyle
            Set(ByVal value As ComboBoxStyle)
                _dropDownStyle = value
            End Set
            Get
                Return _dropDownStyle
            End Get
        End Property

#Region "Propety::SearchIcon"

        ''' <summary>
        ''' 検索アイコンの表示方法を設定／取得します
        ''' </summary>
        <Description("検索アイコンの表示方法を設定します。")> _
        <DefaultValue(GetType(EnumType.DataGridViewColumnShowSearchIcon), "Auto")> _
        <Category("Extend - 表示")> _
        <Browsable(True)> _
        Public Property ShowSearchIcon() As EnumType.DataGridViewColumnShowSearchIcon
            Set(ByVal value As EnumType.DataGridViewColumnShowSearchIcon)
                _showSearchIcon = value
            End Set
            Get
                Return _showSearchIcon
            End Get
        End Property

        ''' <summary>
        ''' 検索モードを設定／取得します
        ''' </summary>
        <DefaultValue(GetType(EnumType.ControlSearchModeList), "None")> _
        <Category("Extend - 検索")> _
        <Browsable(True)> _
        <Description("検索動作モードを取得／設定します。")> _
        Public Property ControlSearchMode() As EnumType.ControlSearchModeList Implements IControlSearch.ControlSearchMode
            Set(ByVal value As EnumType.ControlSearchModeList)
                ' Only EasySearch and UserSearch are accepted by ControlSearchExcute; any other
                ' value raises BaseException when a search runs.
                _controlSearchMode = value
            End Set
            Get
                Return _controlSearchMode
            End Get
        End Property

        ''' <summary>
        ''' バインドする検索パラメータを設定／取得します
        ''' </summary>
        <Category("Extend - 検索")> _
        <Browsable(True)> _
        <Description("検索画面とのやり取りに使用するパラメータを設定してください。")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property EasySearchParams() As EasySearchWindowParams Implements IControlSearch.EasySearchParams
            Get
                ' Read-only with Content serialization, so the designer fills in this instance's
                ' members; replacing the instance is left to the protected SetEasySearchParams.
                Return _easySearchParams
            End Get

        End Property
        ''' <summary>
        ''' DesignerSerializationVisibilityを制御するため
        ''' </summary>
        <Browsable(False)> _
        Protected WriteOnly Property SetEasySearchParams() As EasySearchWindowParams
            Set(ByVal value As EasySearchWindowParams)
                ' In this class only Clone assigns through this setter, giving the copied column
                ' its own cloned parameters.
                _easySearchParams = value
            End Set
        End Property

#End Region

        Protected Friend Sub SearchIconClickAddHandler(ByVal ctl As LabelExBase) Implements IControlSearch.SearchIconClickAddHandler
        End Sub

        Public Function IsMustLinkExcute() As Boolean Implements IGridItemLink.IsMustLinkExcute
            ' VB string equality treats Nothing as equal to "", so a name set to Nothing also
            ' yields False.
            If _linkTextColumnName = "" Then Return False
            Return True
        End Function

        ''' <summary>
        ''' 与えられた値が空文字と判断できるか判定を行う
        ''' </summary>
        Public Function IsEmptyValue(ByVal value As Object) As Boolean Implements IDeleteEmptyRows.IsEmptyValue

            ' それぞれの列で定義された必須チェックをしない場合は、未入力の時点でError変換は行わない
            If Me.IsJudgeDeleteEmptyRows = False Then
                Return True
            End If

            ' 判断
            Dim val As String = ""
            ' Nothing becomes "" before the comparison, so with IsJudgeDeleteEmptyValue = "" both
            ' Nothing and "" return True.
            If Not value Is Nothing Then
                val = value.ToString
            End If
            ' Example: with IsJudgeDeleteEmptyValue = "0", an Integer 0 gives "0" and returns
            ' True, while Nothing gives "" and returns False.
            If val = Me.IsJudgeDeleteEmptyValue Then
                Return True
            End If
            Return False

        End Function

        ''' <summary>
        ''' 検索アイコンを押されたときの処理(通常のコントロール)
        ''' </summary>
        Public Sub ControlSearchExcute() Implements IControlSearch.ControlSearchExcute

            ' DirectCast throws InvalidCastException if the host grid is not a DataGridViewExBase
            ' or its form is not a FormExBase; a column not yet in a grid fails on FindForm.
            Dim dataGridView As DataGridViewExBase = DirectCast(Me.DataGridView, DataGridViewExBase)
            Dim targetForm As FormExBase = DirectCast(dataGridView.FindForm, FormExBase)
            ' Commits a pending edit first, so the cell is not left in edit mode while the search
            ' runs and its value is later written through the data source.
            If Not dataGridView.CurrentCell Is Nothing Then
                If dataGridView.CurrentCell.IsInEditMode Then
                    dataGridView.EndEdit()
                End If
            End If

            ' The Finally block clears CellEnterForceNoEdit and SuspendEnterErrorToolTip and
            ' restores the cursor. This happens even when the dialog, the BindingSource check or
            ' the mode check throws.
            Try
                Cursor.Current = Cursors.WaitCursor
                dataGridView.CellEnterForceNoEdit = True
                targetForm.SuspendEnterErrorToolTip = True

                Select Case _controlSearchMode

                    Case EnumType.ControlSearchModeList.EasySearch
                        ' Grid handlers may put an alternative list in UseSearchDataSource. If
                        ' they leave it Nothing, the column's own DataSource (its combo items) is
                        ' searched.
                        Dim ea As New ColumnControlSearchingEventArgs(Me)
                        dataGridView.OnColumnControlSearching(ea)
                        Using msw As New EasySearchWindow
                            If ea.UseSearchDataSource Is Nothing Then
                                _easySearchParams.SearchDataSource = Me.DataSource
                            Else
                                _easySearchParams.SearchDataSource = ea.UseSearchDataSource
                            End If
                            ' The dialog is owned by the grid's form and reads and writes the
                            ' shared params object; the cancel flag checked next comes from it.
                            msw.EsParams = _easySearchParams
                            targetForm.ErrorPopupHide()
                            msw.ShowDialog(Me.DataGridView.FindForm)
                            If Not _easySearchParams.IsSearchCancel Then
                                ' The column comes from the current cell's address, not from Me,
                                ' so the DataPropertyName written is that of the column holding
                                ' the current cell.
                                Dim cellAddress As Point = dataGridView.CurrentCellAddress
                                Dim columnObj As System.Windows.Forms.DataGridViewColumn = dataGridView.Columns.Item(cellAddress.X)
                                ' Checked only after the dialog has closed with a result, so a
                                ' wrong DataSource surfaces after the user has already picked a
                                ' value.
                                If Not TypeOf dataGridView.DataSource Is BindingSource Then
                                    Throw New BaseException("簡易検索ではDataGridView.DataSourceにBindingSourceを設定する必要があります", False)
                                End If

                                Dim bs As BindingSource = DirectCast(dataGridView.DataSource, BindingSource)
                                ' This is the new-row path: the placeholder row has no committed
                                ' item to write into. Add-row is switched off, and the entry at
                                ' bs.Count - 1 is removed and replaced with a fresh AddNew item
                                ' holding the result. Default values are then raised for that row
                                ' index, and the current cell is put back at the same address.
                                ' This relies on the new row's item being the last entry of bs.
                                If dataGridView.CurrentRow.IsNewRow AndAlso dataGridView.AllowUserToAddRows Then
                                    Try
                                        dataGridView.AllowUserToAddRows = False
                                        targetForm.SuspendEnterErrorToolTip = True
                                        bs.RemoveAt(bs.Count - 1)
                                        Dim obj As Object = bs.AddNew
                                        SharedReflection.SetProperty(obj, columnObj.DataPropertyName, _easySearchParams.ResultSelectValue)
                                        bs.EndEdit()
                                        dataGridView.EndEdit()
                                        dataGridView.OnDefaultValuesNeededForce(cellAddress.Y)
                                        dataGridView.CurrentCell = dataGridView(cellAddress.X, cellAddress.Y)
                                    Finally
                                        ' Restoring to True is correct because this branch is
                                        ' entered only when AllowUserToAddRows was already True.
                                        dataGridView.AllowUserToAddRows = True
                                    End Try
                                Else
                                    ' This is the existing-row path: the value goes into
                                    ' bs.Current, so the BindingSource position must match the
                                    ' grid's current row.
                                    SharedReflection.SetProperty(bs.Current, columnObj.DataPropertyName, _easySearchParams.ResultSelectValue)
                                    bs.EndEdit()
                                    dataGridView.EndEdit()
                                End If

                                ' 検索後のセルチェック
                                targetForm.SuspendEnterErrorToolTip = False
                                ' Tooltips are re-enabled before the check so that a failing cell
                                ' can show its error. The cell's old error is cleared, and if
                                ' ErrorCheckCell fails, CellUserEditError is raised for the
                                ' current cell.
                                targetForm.ErrorPopupHide()
                                dataGridView.ErrorClearCell(dataGridView.CurrentCell)
                                If Not dataGridView.ErrorCheckCell(dataGridView.CurrentCellAddress.X, dataGridView.CurrentCellAddress.Y, True) Then
                                    Dim ce As New CellUserEditErrorEventArgs(dataGridView.CurrentCell)
                                    dataGridView.OnCellUserEditError(ce)
                                End If

                                ' Raised only when the search was not cancelled; handlers receive
                                ' the params, including ResultSelectValue.
                                Dim ear As New ColumnControlSearchedEventArgs(Me, _easySearchParams)
                                dataGridView.OnColumnControlSearched(ear)

                                ' Reopens editing with the cell's content selected, since EndEdit
                                ' above closed it.
                                dataGridView.BeginEdit(True)
                            End If
                        End Using

                    ' Here grid handlers do the searching themselves: they set SearchValue, or set
                    ' Cancel to skip writing. Unlike the easy search, no searched event follows.
                    Case EnumType.ControlSearchModeList.UserSearch
                        targetForm.ErrorPopupHide()
                        Dim eu As New ColumnUserControlSearchEventArgs(Me)
                        dataGridView.OnColumnUserControlSearch(eu)
                        If Not eu.Cancel Then
                            Dim cellAddress As Point = dataGridView.CurrentCellAddress
                            Dim columnObj As System.Windows.Forms.DataGridViewColumn = dataGridView.Columns.Item(cellAddress.X)
                            If Not TypeOf dataGridView.DataSource Is BindingSource Then
                                Throw New BaseException("プロジェクト独自の検索ではDataGridView.DataSourceにBindingSourceを設定する必要があります", False)
                            End If

                            Dim bs As BindingSource = DirectCast(dataGridView.DataSource, BindingSource)
                            ' Same new-row replacement as in the easy search branch, writing
                            ' eu.SearchValue instead of ResultSelectValue.
                            If dataGridView.CurrentRow.IsNewRow AndAlso dataGridView.AllowUserToAddRows Then
                                Try
                                    dataGridView.AllowUserToAddRows = False
                                    targetForm.SuspendEnterErrorToolTip = True
                                    bs.RemoveAt(bs.Count - 1)
                                    Dim obj As Object = bs.AddNew
                                    SharedReflection.SetProperty(obj, columnObj.DataPropertyName, eu.SearchValue)
                                    bs.EndEdit()
                                    dataGridView.EndEdit()
                                    dataGridView.OnDefaultValuesNeededForce(cellAddress.Y)
                                    dataGridView.CurrentCell = dataGridView(cellAddress.X, cellAddress.Y)
                                Finally
                                    dataGridView.AllowUserToAddRows = True
                                End Try
                            Else
                                ' Writes into the BindingSource's current item, as in the easy
                                ' search branch.
                                SharedReflection.SetProperty(bs.Current, columnObj.DataPropertyName, eu.SearchValue)
                                bs.EndEdit()
                                dataGridView.EndEdit()
                            End If

                            ' 検索後のセルチェック
                            targetForm.SuspendEnterErrorToolTip = False
                            targetForm.ErrorPopupHide()
                            dataGridView.ErrorClearCell(dataGridView.CurrentCell)
                            If Not dataGridView.ErrorCheckCell(dataGridView.CurrentCellAddress.X, dataGridView.CurrentCellAddress.Y, True) Then
                                Dim ce As New CellUserEditErrorEventArgs(dataGridView.CurrentCell)
                                dataGridView.OnCellUserEditError(ce)
                            End If

                            dataGridView.BeginEdit(True)
                        End If

                    Case Else
                        ' Reached for None or any other unsupported mode; the Finally block still
                        ' restores the grid, form and cursor state.
                        Throw New BaseException("DataGridViewComboBoxColumnExBase.ControlSearchModeには[ " + Me._controlSearchMode.ToString + "] は使用できません。", False)

                End Select

            Finally
                dataGridView.CellEnterForceNoEdit = False
                targetForm.SuspendEnterErrorToolTip = False
                Cursor.Current = Cursors.Default
            End Try


        End Sub

        Public Overrides Function Clone() As Object
            ' The base Clone copies the standard combo-box column settings; the extended
            ' properties are copied one by one below so that designer copies keep them.
            Dim c As DataGridViewComboBoxColumnExBase = DirectCast(MyBase.Clone, DataGridViewComboBoxColumnExBase)
            c.CellTabStop = Me.CellTabStop
            c.LinkTextColumnName = Me.LinkTextColumnName
            c.IsAutoLink = Me.IsAutoLink
            c.IsJudgeDeleteEmptyRows = Me.IsJudgeDeleteEmptyRows
            c.IsJudgeDeleteEmptyValue = Me.IsJudgeDeleteEmptyValue
            c.IsMustSelect = Me.IsMustSelect
            ' マルチカラム
            c.IsMultiColumn = Me.IsMultiColumn
            ' The four multi-column settings are assigned as they are, not cloned like
            ' EasySearchParams.
            c.MultiColumnSetting1 = Me.MultiColumnSetting1
            c.MultiColumnSetting2 = Me.MultiColumnSetting2
            c.MultiColumnSetting3 = Me.MultiColumnSetting3
            c.MultiColumnSetting4 = Me.MultiColumnSetting4
            c.DropDownStyle = Me.DropDownStyle
            ' 検索
            c.ShowSearchIcon = Me.ShowSearchIcon
            ' Clone copies the search mode so the copied column takes the same branch in
            ' ControlSearchExcute.
            c.ControlSearchMode = Me.ControlSearchMode
            ' A copy is assigned through the protected setter because EasySearchParams itself has
            ' no setter.
            c.SetEasySearchParams = Me.EasySearchParams.Clone()
            Return c
        End Function

    End Class
End Namespace
