' Extends DataGridView with Enter/Tab cell navigation, validation at cell, row and grid level
' shown through an error provider, automatic formatting and length limits for text cells, linked
' text/combo columns, change tracking, row move and delete helpers, and CSV export. Enter and Tab
' go through ProcessDialogKey and ProcessDataGridViewKey, which commit the edit, check the cell
' with ErrorCheckCell, then move with SelectNextCell or SelectBackCell according to CellMove.
' ErrorCheckAll clears all error state and drops empty rows. It then runs the grid-begin checks,
' every visible cell and row, and the grid-end checks, storing messages in the three error stores
' that IsErrorAll reads. Row clear, move and delete set _cellEnterForceNoEdit so OnCellEnter does
' not open an editor while rows change, and many paths call MyForm, so the grid must sit on a
' FormExBase. UserModifiedReset takes a snapshot of the values that UserModified later compares
' against.
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.EnumType
Imports Norroto.West.Core.Forms.DataGridViewColumn
Imports Norroto.West.Core.Errors
Imports Norroto.West.Core.Utility
Imports System.Reflection
Imports System.ComponentModel
Imports Norroto.West.Core.Exceptions
Imports Norroto.West.Core.IO

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 拡張機能(共通機能)を追加したDataGridViewコントロールの基本になるクラス
    ''' </summary>
    <ToolboxBitmap(GetType(DataGridView))> _
    Public Class DataGridViewExBase
        Inherits DataGridView
        Implements IControlClear, IUserModified

#Region " イベント(Public) "
        '----------------------------------------------------
        'イベント定義
        '----------------------------------------------------
        ''' <summary>　
        ''' グリッド全体のエラーチェック開始を通知します。
        ''' </summary>
        ''' <remarks>
        ''' 既定のエラーチェック(必須／書式／グリッドの重複など)実行前に通知します。
        ''' まだエラーはクリアされていないため既存のエラーが表示された状態となります。
        ''' </remarks>
        Public Event GridBeginErrorChecking(ByVal sender As Object, ByVal e As GridBeginErrorCheckingEventArgs)
        ''' <summary>
        ''' グリッド全体エラーチェック開始通知後の返却を通知します。
        ''' </summary>
        ''' <remarks>
        ''' 既定のエラーチェック(必須／書式／グリッドの重複など)が実行され、
        ''' すべてのセルチェック前に通知されます。
        ''' 開発者独自の通常フォーマット的なグリッド全体のエラーチェック処理はここで実装します。
        ''' </remarks>
        Public Event GridBeginErrorChecked(ByVal sender As Object, ByVal e As GridBeginErrorCheckedEventArgs)
        ''' <summary>　
        ''' セルのエラーチェック開始を通知します。
        ''' </summary>
        ''' <remarks>
        ''' セルに入力された既定のエラーチェック(必須／書式／グリッドの重複など)実行前に通知します。
        ''' このイベントが発生した段階ではまだエラーはクリアされていないため既存のエラーが表示された状態となります。
        ''' </remarks>
        Public Event CellErrorChecking(ByVal sender As Object, ByVal e As CellErrorCheckingEventArgs)
        ''' <summary>
        ''' セルのエラーチェック開始通知後の返却を通知します。
        ''' </summary>
        ''' <remarks>
        ''' セルに入力された既定のエラーチェック(必須／書式／グリッドの重複など)実行後に
        ''' 通知されます。
        ''' 開発者独自の通常フォーマットを超えたセル単位のエラーチェック処理は、
        ''' ここで実装します。
        ''' </remarks>
        Public Event CellErrorChecked(ByVal sender As Object, ByVal e As CellErrorCheckedEventArgs)
        ''' <summary>　
        ''' 行のエラーチェック開始を通知します。
        ''' </summary>
        ''' <remarks>
        ''' 対象行の列に入力されたエラーチェックのイベント発行後に通知されます。
        ''' 該当行のすべての列イベントを通知し終えた後に行自体のエラーチェック開始を通知します。
        ''' このイベントが発生した段階ではまだエラーはクリアされていないため既存のエラーが表示された状態となります。
        ''' </remarks>
        Public Event RowErrorChecking(ByVal sender As Object, ByVal e As RowErrorCheckingEventArgs)
        ''' <summary>
        ''' 行のエラーチェック開始通知後の返却を通知します。
        ''' </summary>
        ''' <remarks>
        ''' 対象行の列に入力されたエラーチェックのイベント発行後に通知されます。
        ''' 該当行のすべての列イベントを通知し終えた後に行自体のエラーチェック開始を通知します。
        ''' 開発者独自の通常フォーマットを超えた行単位のエラーチェック処理は、
        ''' ここで実装します。
        ''' </remarks>
        Public Event RowErrorChecked(ByVal sender As Object, ByVal e As RowErrorCheckedEventArgs)
        ''' <summary>　
        ''' グリッド全体のエラーチェック終了を通知します。
        ''' </summary>
        ''' <remarks>
        ''' 既定のグリッド全体のエラーチェック(チェックボックスの選択チェック)実行前に通知します。
        ''' まだエラーはクリアされていないため既存のエラーが表示された状態となります。
        ''' </remarks>
        Public Event GridEndErrorChecking(ByVal sender As Object, ByVal e As GridEndErrorCheckingEventArgs)
        ''' <summary>
        ''' グリッド全体エラーチェック終了通知後の返却を通知します。
        ''' </summary>
        ''' <remarks>
        ''' 既定のグリッド全体のエラーチェックが実行された後に通知されます。
        ''' 開発者独自の通常フォーマット的なグリッド全体のエラーチェック処理はここで実装します。
        ''' </remarks>
        Public Event GridEndErrorChecked(ByVal sender As Object, ByVal e As GridEndErrorCheckedEventArgs)
        ''' <summary>
        ''' 画面の項目をクリアする際に、既定のクリア処理の前に呼び出されます。
        ''' </summary>
        ''' <remarks>
        ''' 親FormのイベントであるControlClearing通知に伴い入力項目をクリアする際に
        ''' 通知されます。
        ''' 親Formの処理実行途中で通知されます。
        ''' </remarks>
        Public Event ControlClearing(ByVal sender As Object, ByVal e As ControlClearingEventArgs) Implements Intfs.IControlClear.ControlClearing
        ''' <summary>
        ''' 画面の項目をクリアする際に、既定のクリア処理の後に呼び出されます。
        ''' </summary>
        ''' <remarks>
        ''' 親FormのイベントであるControlClearing通知に伴い入力項目をクリアする
        ''' 既定処理が実行された後に通知されます。
        ''' 親Formの処理実行途中で通知されます。
        ''' </remarks>
        Public Event ControlCleared(ByVal sender As Object, ByVal e As ControlClearedEventArgs) Implements Intfs.IControlClear.ControlCleared
        ''' <summary>
        ''' セルチェック時に既定のエラーチェックが行われた場合にのみ発生します.
        ''' </summary>
        ''' <remarks>
        ''' 既定のエラーチェックとは、必須チェック、書式チェック、範囲チェック、編集時の重複チェックを指します。
        ''' 書式が自動で変換されている場合などにも通知されます。
        ''' </remarks>
        Public Event CellUserEditError(ByVal sender As Object, ByVal e As CellUserEditErrorEventArgs)
        ''' <summary>
        ''' ユーザーが行選択を行なった場合に発生します。
        ''' </summary>
        ''' <remarks>
        ''' ユーザーの行選択とはダブルクリック／Enterキーのことを指します。
        ''' </remarks>
        Public Event UserRowSelect(ByVal sender As Object, ByVal e As UserRowSelectEventArgs)
        ''' <summary>
        ''' コントロール検索がコールされるイベント発行前に呼び出されます。
        ''' </summary>
        ''' <remarks>
        ''' 列のIControlSearch実装プロパティにTrueが設定されている場合に通知されます。
        ''' 列コントロールでのキー押下によって呼び出される場合の他に、ヘッダー部への
        ''' マウス左クリックでも同様の通知がコールされます。
        ''' </remarks>
        Public Event ColumnControlSearching(ByVal sender As Object, ByVal e As ColumnControlSearchingEventArgs)
        ''' <summary>
        ''' コントロール検索がコールされるイベント発行後に呼び出されます。
        ''' </summary>
        ''' <remarks>
        ''' 列のIControlSearch実装プロパティにTrueが設定されている場合に通知されます。
        ''' 列コントロールでのキー押下によって呼び出される場合の他に、ヘッダー部への
        ''' マウス左クリックでも同様の通知がコールされます。
        ''' </remarks>
        Public Event ColumnControlSearched(ByVal sender As Object, ByVal e As ColumnControlSearchedEventArgs)
        ''' <summary>
        ''' コントロール検索時に通知される判定対象列の個別検索呼び出し実行を通知します。
        ''' </summary>
        ''' <remarks>
        ''' 対象列のIControlSearchのSearchExcuteメソッド実行前に通知される。
        ''' </remarks>
        Public Event ColumnUserControlSearch(ByVal sender As Object, ByVal e As ColumnUserControlSearchEventArgs)
        ''' <summary>
        ''' 行の削除がユーザー操作で実行される場合にのみ発生します。
        ''' </summary>
        ''' <remarks>
        ''' RowRemoveCurrent・RowRemoveAtメソッド or ユーザーの行削除実行前に通知されます。
        ''' 該当行の削除確認メッセージを表示している場合はメッセージ表示前に、
        ''' また該当行の削除インターセプト操作を行なった場合は、インターセプト操作前に
        ''' 通知されます。(通知時点では行はまだ削除されていません)
        ''' </remarks>
        Public Event UserPreDeletingRow(ByVal sender As Object, ByVal e As UserPreDeletingRowEventArgs)
        ''' <summary>
        ''' 書式設定の拡張セルを操作している最中にセル設定値の書式を設定する際に呼ばれるイベントです。
        ''' </summary>
        ''' <remarks>
        ''' 編集開始時に通知がコールされます。
        ''' </remarks>
        Public Event UserFormatCellBeginEdit(ByVal sender As Object, ByVal e As UserFormatCellBeginEditEventArgs)
        ''' <summary>
        ''' 書式設定の拡張セルを操作した後にセル設定値の書式を設定する際に呼ばれるイベントです。
        ''' </summary>
        ''' <remarks>
        ''' 編集終了時に通知がコールされます。
        ''' </remarks>
        Public Event UserFormatCellEndEdit(ByVal sender As Object, ByVal e As UserFormatCellEndEditEventArgs)
#End Region

#Region " タイプ, Enum "


        ''' <summary>
        ''' Chooses the filter and default extension in ShowSaveDialog; the export methods shown
        ''' here only ever pass Csv.
        ''' </summary>
        Protected Friend Enum GridDataExportTypeList
            Csv
            Xls
        End Enum

        ''' <summary>
        ''' セル移動モード定義
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum CellMoveModeType As Integer
            ''' <summary>
            ''' 標準のグリッド動作
            ''' </summary>
            GridDefault
            ''' <summary>
            ''' 無し
            ''' </summary>
            NoMove
            ''' <summary>
            ''' Enterキー移動(右)
            ''' 最終列選択中の場合は行末などの移動はしない
            ''' </summary>
            EnterRight
            ''' <summary>
            ''' Enterキー移動(右)
            ''' 最終列選択中の場合は行末から列頭に移動
            ''' 最終行選択中の場合は行末から行頭の列頭に移動
            ''' 行末セルから列頭に移動しようとした場合は、行頭の列頭に移動
            ''' </summary>
            EnterRightMore
            ''' <summary>
            ''' Enterキー移動(右)
            ''' 最終列選択中の場合は行末の状態から他の操作
            ''' (Tabキーなど)と同じく次のコントロールに移動する
            ''' </summary>
            EnterRightNextControl
            ''' <summary>
            ''' Enterキー移動(下)
            ''' 最終行選択中の場合は行末などの移動はしない
            ''' </summary>
            EnterBottom
            ''' <summary>
            ''' Enterキー移動(下)
            ''' 最終行選択中の場合は行末から行頭の列頭に移動
            ''' 最終列選択中の場合は列末から列頭の行末に移動
            ''' 列末セルから行頭に移動しようとした場合は、列頭の行末に移動
            ''' </summary>
            EnterBottomMore
            ''' <summary>
            ''' Enterキー移動(下)
            ''' 最終行選択中の場合は行末の状態から他の操作
            ''' (Tabキーなど)と同じく次のコントロールに移動する
            ''' </summary>
            EnterBottomNextControl
            ''' <summary>
            ''' Enterキー移動(下 > 右)
            ''' 最終列／最終行選択中の場合はどの移動はしない
            ''' </summary>
            EnterBottomRight
            ''' <summary>
            ''' Enterキー移動(下 > 右)
            ''' 最終行／最終列選択中の場合は行末・行頭の列頭・行末から行頭の列頭に移動
            ''' 列末セルから行頭に移動しようとした場合は、行頭の列頭に移動する
            ''' </summary>
            EnterBottomRightMore
            ''' <summary>
            ''' Enterキー移動(下 > 右)
            ''' 最終行／最終列選択中の場合は行末・行末・行末の移動の状態から
            ''' 他の操作(Tabキーなど)と同じく次のコントロールに移動する
            ''' </summary>
            EnterBottomRightNextControl
        End Enum

        ''' <summary>
        ''' 空行の自動削除モード定義
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum DeleteEmptyRowsType As Integer
            ''' <summary>
            ''' 自動削除を行わない
            ''' </summary>
            None
            ''' <summary>
            ''' 自動削除を行う
            ''' </summary>
            ForErrorCheckAll
        End Enum

        ''' <summary>
        ''' 行番号の表示方法定義
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum DrawHeaderSeqList As Integer
            ''' <summary>
            ''' 描画しない
            ''' </summary>
            None
            ''' <summary>
            ''' 行番号を表示(頭ゼロ 4桁)
            ''' </summary>
            RowNumber
            ''' <summary>
            ''' 行番号を表示(頭ゼロ付与なし)
            ''' </summary>
            RowNumberUnFormat
        End Enum


#End Region

#Region "プロパティ(Public)"

        ''' <summary>
        ''' セルの移動モードを設定します。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <Description("セルの移動モードを設定します。")> _
        <DefaultValue(GetType(CellMoveModeType), "EnterRight")> _
        Public Property CellMove() As CellMoveModeType
            Get
                ' Read by SelectNextCell and SelectBackCell: GridDefault steps straight down or up
                ' one row, NoMove refuses to move, and every other value is handed to the search
                ' in MySelectMoveCell.
                Return _cellMoveMode
            End Get
            Set(ByVal value As CellMoveModeType)
                _cellMoveMode = value
            End Set
        End Property

        ''' <summary>
        ''' 新規行で何も入力されずEnterキーが押された場合に
        ''' 次のコントロールに移動する場合は[ True ]を設定します
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("新規行で何も入力されずEnterキーが押された場合に次のコントロールに移動する場合はTrueを設定します")> _
        Public Property IsNewRowNextControl() As Boolean
            Get
                ' Consulted twice: in ProcessDialogKey when Enter/Tab is pressed in the new row
                ' with an empty editor, and in ProcessDataGridViewKey when MaxEditRows blocks the
                ' next row; in both cases True sends focus to the next control on the form.
                Return _isNewRowNextControl
            End Get
            Set(ByVal value As Boolean)
                _isNewRowNextControl = value
            End Set
        End Property

        ''' <summary>
        ''' 編集可能なテキスト／コンボでEnterキーが押されたら編集状態にします
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("編集可能なテキスト／コンボでEnterキーが押されたら編集状態にします")> _
        Public Property IsBeginEditKeyPressEnter() As Boolean
            Get
                ' Only has an effect when Enter reaches ProcessDataGridViewKey on an editable cell
                ' of an extended text or combo column; the key then opens the editor instead of
                ' moving the cursor.
                Return _isBeginEditKeyPressEnter
            End Get
            Set(ByVal value As Boolean)
                _isBeginEditKeyPressEnter = value
            End Set
        End Property

        ''' <summary>
        ''' 編集可能なセルにフォーカスが設定された場合に
        ''' 編集状態にします
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("編集可能なセルにフォーカスが設定された場合に編集状態にします")> _
        Public Property IsBeginEditOnEnter() As Boolean
            Get
                ' OnCellEnter tests this flag for text-box columns only; combo columns start
                ' editing on entry whatever this value is.
                Return _isBeginEditOnEnter
            End Get
            Set(ByVal value As Boolean)
                _isBeginEditOnEnter = value
            End Set
        End Property

        ''' <summary>
        ''' 最大入力可能行数を設定します。
        ''' ０を指定した場合には入力制限なしとなります
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(0)> _
        <Description("最大入力可能行数を設定します。０を指定した場合には入力制限なしとなります")> _
        Public Property MaxEditRows() As Integer
            Get
                ' Compared in OnCellBeginEdit, ProcessDataGridViewKey and the header search-icon
                ' click, and 0 disables all three limits. Example: MaxEditRows 3 with four rows
                ' (three data rows plus the add row) makes OnCellBeginEdit cancel editing on the
                ' last row.
                Return _maxEditRows
            End Get
            Set(ByVal value As Integer)
                _maxEditRows = value
            End Set
        End Property

        ''' <summary>
        ''' 空行の自動削除モードを設定します
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(GetType(DeleteEmptyRowsType), "None")> _
        <Description("空行の自動削除モードを設定します")> _
        Public Property DeleteEmptyRows() As DeleteEmptyRowsType
            Get
                ' Only None is tested for; any other value makes ExcuteDeleteEmptyRows, which
                ' ErrorCheckAll calls first, remove rows whose empty-aware columns are all empty.
                Return _deleteEmptyRows
            End Get
            Set(ByVal value As DeleteEmptyRowsType)
                _deleteEmptyRows = value
            End Set
        End Property


        ''' <summary>
        ''' コンボボックスが設定されたセルの[ Cell.Value Is Nothing ]の場合は、
        ''' コンボの選択を未選択(SelectIndex=-1)するリセットする場合はTrueを設定してください
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("コンボボックスが設定されたセルの[ Cell.Value Is Nothing ]の場合は、コンボの選択を未選択(SelectIndex=-1)するリセットする場合はTrueを設定してください")> _
        Public Property IsResetComboSelectIndex() As Boolean
            Get
                ' Used by OnEditingControlShowing: when the current cell holds Nothing, the combo
                ' editor's SelectedIndex is forced to -1 so no list item appears chosen.
                Return _isResetComboSelectIndex
            End Get
            Set(ByVal value As Boolean)
                _isResetComboSelectIndex = value
            End Set
        End Property

        ''' <summary>
        ''' TABキーの制御を自動で行うかを設定します。自動で行う場合はTrueを指定します。
        ''' Trueにするとセルが編集時／未編集時に関わらずEnterキーと同じセル移動を行います。
        ''' ただし、StandardTab=Trueの場合は標準の動作に従い何もしません。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("TABキーの制御を自動で行うかを設定します。自動で行う場合はTrueを指定します。Trueにするとセルが編集時／未編集時に関わらずEnterキーと同じセル移動を行います。ただし、StandardTab=Trueの場合は標準の動作に従い何もしません。")> _
        Public Property IsAutomaticTabKey() As Boolean
            Get
                ' Read by IsMustTabKeyProcess; with False the Tab key is left to the base grid
                ' handling, as it is whenever StandardTab is True.
                Return _isAutomaticTabKey
            End Get
            Set(ByVal value As Boolean)
                _isAutomaticTabKey = value
            End Set
        End Property

        ''' <summary>
        ''' 初期化時に[ DefaultCellStyle.DataSourceNullValue ]をブランク(")で設定する場合はTrue設定します。
        ''' グリッドを未入力にするとデフォルトでは値がNothingになるので回避方法として指定ができます。
        ''' ただし、初回のバインドでバインド先がNothingでバインドされるとブランクにはなりません。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(False)> _
        <Description("初期化時に[ DefaultCellStyle.DataSourceNullValue ]をブランク("")で設定する場合はTrue設定します。グリッドを未入力にするとデフォルトでは値がNothingになるので回避方法として指定ができます。ただし、初回のバインドでバインド先がNothingでバインドされるとブランクにはなりません。")> _
        Public Property IsSetBlankDataSourceNullValue() As Boolean
            Get
                ' The stored flag is only a record; the actual effect happens once in the setter
                ' below.
                Return _isSetBlankDataSourceNullValue
            End Get
            Set(ByVal value As Boolean)
                ' In design mode the style is left untouched so the designer does not serialize
                ' the blank value; at run time only True writes "" into DataSourceNullValue, and
                ' setting False later does not restore the earlier value.
                If Not DesignMode Then
                    If value Then
                        Me.DefaultCellStyle.DataSourceNullValue = ""
                    End If
                End If
                _isSetBlankDataSourceNullValue = value
            End Set
        End Property

        ''' <summary>
        ''' CellLeave・CellEnterをキャンセルするかどうか
        ''' </summary>
        ''' <remarks></remarks>
        <DefaultValue(False)> _
        <Browsable(True)> _
        Public Property CellEnterForceNoEdit() As Boolean
            Get
                ' Raised around programmatic row changes (ControlClear, RowMove, RowMoveMost,
                ' RowRemoveAt, user deletion) so OnCellEnter does not open an editor on the cell
                ' that becomes current; those routines reset it in Finally blocks or in
                ' OnUserDeletedRow.
                Return _cellEnterForceNoEdit
            End Get
            Set(ByVal value As Boolean)
                _cellEnterForceNoEdit = value
            End Set
        End Property

        ''' <summary>
        ''' ControlClear／SelectTopCell実行中にTrueになります
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        <Category("Extend - 動作")> _
        Public ReadOnly Property IsNowControlClear() As Boolean
            Get
                ' True for the whole of ControlClear, including while ControlClearing and
                ' ControlCleared handlers run, and reset in its Finally block even after a cancel
                ' or an exception.
                Return _isNowControlClear
            End Get
        End Property

        ''' <summary>
        ''' RowRemoveCurrent・RowRemoveAtメソッド or ユーザーの行削除前に
        ''' 削除メッセージを表示する場合はTrueを設定します
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("RowRemoveCurrent・RowRemoveAtメソッド or ユーザーの行削除前に削除メッセージを表示する場合はTrueを設定します")> _
        Public Property IsRowDeleteMsg() As Boolean
            Get
                ' Read by RowDeleteMsg, which is asked both by RowRemoveAt and by the
                ' user-deletion override OnUserDeletingRow.
                Return _isRowDeleteMsg
            End Get
            Set(ByVal value As Boolean)
                _isRowDeleteMsg = value
            End Set
        End Property

        ''' <summary>
        ''' 行削除で確認メッセージが表示される場合にデフォルトボタンをYesにする場合はTrueを設定します
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("行削除で確認メッセージが表示される場合にデフォルトボタンをYesにする場合はTrueを設定します")> _
        Public Property IsRowDeleteMsgBtnYes() As Boolean
            Get
                ' Passed negated as the second argument of MessageBoxExBase.ShowQues when the
                ' delete confirmation is shown.
                Return _isRowDeleteMsgBtnYes
            End Get
            Set(ByVal value As Boolean)
                _isRowDeleteMsgBtnYes = value
            End Set
        End Property

        ''' <summary>
        ''' セルにフォーカスが移動した際にコンボボックスをドロップダウンさせる場合はTrueを設定します
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 動作")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("セルにフォーカスが移動した際にコンボボックスをドロップダウンさせる場合はTrueを設定します")> _
        Public Property IsEnterComboDropDown() As Boolean
            Get
                ' Only consulted in OnCellEnter, after BeginEdit has opened a combo editor; True
                ' sets the editor's DroppedDown.
                Return _isEnterComboDropDown
            End Get
            Set(ByVal value As Boolean)
                _isEnterComboDropDown = value
            End Set
        End Property

        ''' <summary>
        ''' 自動でクリア処理を行う場合はTrueを設定します。
        ''' ただし、エラーアイコンなどは設定に関係なくクリアします
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 初期化")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("自動でクリア処理を行う場合はTrueを設定します。ただし、エラーアイコンなどは設定に関係なくクリアします")> _
        Public Property IsControlClear() As Boolean Implements IControlClear.IsControlClear
            Get
                ' Governs only the removal of rows or bound data in ControlClear; ErrorClearAll
                ' and both clear events still run when this is False.
                Return _isControlClear
            End Get
            Set(ByVal value As Boolean)
                _isControlClear = value
            End Set
        End Property

        ''' <summary>
        ''' 何らかのエラーが登録されている場合にTrueを返します
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property IsErrorAll() As Boolean
            Get
                ' True as soon as any of the three stores holds something: a cell entry, a row
                ' entry, or grid-level messages. ClearCellErrorItem and ClearRowErrorItem remove
                ' entries, so a cleared cell stops counting immediately.
                If _
                    _cellErrorInfoList.Count = 0 And _
                    _rowErrorInfoList.Count = 0 And _
                    _gridErrorInfo.ErrorCount = 0 Then
                    Return False
                Else
                    Return True
                End If

            End Get
        End Property

        ''' <summary>
        ''' 自動エラーチェックの実行モードを設定してください。
        ''' 自動エラーチェックを行う場合は、EditModeをEditOnEnter以外を指定してください。
        ''' また、自動エラーチェックを実行しないことも可能です
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        <Description("自動エラーチェックの実行モードを設定してください。自動エラーチェックを行う場合は、EditModeをEditOnEnter以外を指定してください。また、自動エラーチェックを実行しないことも可能です")> _
        <DefaultValue(GetType(ControlErrorCheckMode), "AllCheck")> _
        Public Property RunErrorCheck() As ControlErrorCheckMode
            Get
                ' NoCheck makes ErrorCheckAll return True without checking and turns off the
                ' Enter/Tab validation in ProcessDialogKey; only AllCheck runs the per-cell check
                ' after a key commit or after MaxLengthAutoMove.
                Return _runErrorCheck
            End Get
            Set(ByVal value As ControlErrorCheckMode)
                _runErrorCheck = value
            End Set
        End Property

        ''' <summary>
        ''' コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        <Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property ErrorProviderSetting() As InputErrorProviderSetting
            Get
                ' Returned by reference, so the designer (DesignerSerializationVisibility.Content)
                ' and code edit the same object; SetGridErrorItem passes it to the form's error
                ' provider.
                Return _errorProviderSetting
            End Get
        End Property

        ''' <summary>
        ''' [ Visible=False ]の場合に自動エラーチェックを実行する場合はTrueを設定してください
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        <DefaultValue(False)> _
        <Description("[ Visible=False ]の場合に自動エラーチェックを実行する場合はTrueを設定してください")> _
        Public Property IsErrorCheckForHide() As Boolean
            Get
                ' ErrorCheckAll returns True without checking when the grid is hidden and this
                ' flag is False; the earlier error clear and empty-row deletion still happen.
                Return _isErrorCheckForHide
            End Get
            Set(ByVal value As Boolean)
                _isErrorCheckForHide = value
            End Set
        End Property

        ''' <summary>
        ''' [ Enabled=False ]の場合に自動エラーチェックを実行する場合はTrueを設定してください
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        <DefaultValue(False)> _
        <Description("[ Enabled=False ]の場合に自動エラーチェックを実行する場合はTrueを設定してください")> _
        Public Property IsErrorCheckForDisabled() As Boolean
            Get
                ' Same early pass-through as for hidden grids, applied when Enabled is False.
                Return _isErrorCheckForDisabled
            End Get
            Set(ByVal value As Boolean)
                _isErrorCheckForDisabled = value
            End Set
        End Property

        ''' <summary>
        ''' [ ReadOnly=True ]の場合に自動エラーチェックを実行する場合はTrueを設定してください
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        <DefaultValue(False)> _
        <Description("[ ReadOnly=True ]の場合に自動エラーチェックを実行する場合はTrueを設定してください")> _
        Public Property IsErrorCheckForReadOnly() As Boolean
            Get
                ' Same early pass-through, applied when the grid itself is ReadOnly.
                Return _isErrorCheckForReadOnly
            End Get
            Set(ByVal value As Boolean)
                _isErrorCheckForReadOnly = value
            End Set
        End Property

        ''' <summary>
        ''' 編集できないセルに自動エラーチェックを実行する場合はTrueを設定してください
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        <DefaultValue(False)> _
        <Description("編集できないセルに自動エラーチェックを実行する場合はTrueを設定してください")> _
        Public Property IsErrorCheckForCellEdit() As Boolean
            Get
                ' Used by ErrorCheckCell: while False, a cell that IsCellEdit rejects (read-only
                ' grid, hidden cell, read-only cell) has its old error removed and then passes
                ' without any check or event.
                Return _isErrorCheckForCellEdit
            End Get
            Set(ByVal value As Boolean)
                _isErrorCheckForCellEdit = value
            End Set
        End Property

        ''' <summary>
        ''' セルエラー情報のコレクションを取得します
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property CellErrorInfoList() As Dictionary(Of DataGridViewCell, InputErrorInfo)
            Get
                ' The live dictionary is returned, so callers see and can alter the store;
                ' ClearAllErrorItem swaps in a new instance, so a reference kept across an
                ' ErrorCheckAll no longer reflects the grid.
                Return _cellErrorInfoList
            End Get
        End Property
        ''' <summary>
        ''' 行エラー情報のコレクションを取得します
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property RowErrorInfoList() As Dictionary(Of DataGridViewRow, InputErrorInfo)
            Get
                ' Same live-reference rule as CellErrorInfoList: ClearAllErrorItem replaces the
                ' dictionary rather than emptying it.
                Return _rowErrorInfoList
            End Get
        End Property
        ''' <summary>
        ''' Grid全体のエラー情報を取得します
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property GridErrorInfo() As InputErrorInfo
            Get
                ' ErrorClearAll and ClearAllErrorItem replace this object, so hold the property,
                ' not an earlier returned instance.
                Return _gridErrorInfo
            End Get
        End Property

        ''' <summary>
        ''' 最低１行以上の入力がないとエラーとする場合はTrueに設定してください
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <Category("Extend - エラーチェック")> _
        <DefaultValue(False)> _
        <Description("最低１行以上の入力がないとエラーとする場合はTrueに設定してください")> _
        Public Property IsMustLineInput() As Boolean
            Get
                ' Evaluated by MyErrorCheckGridBegin; a grid that shows only the add row counts as
                ' having no input.
                Return _isMustLineInput
            End Get
            Set(ByVal value As Boolean)
                _isMustLineInput = value
            End Set
        End Property

        ''' <summary>
        ''' 特定のグループで重複した入力をエラーとする場合はそのグループ文字を設定します。
        ''' 複数の列をグループとする場合は、カンマをセパレータとし、パイプ文字で複数グループを指定できます。
        ''' ex.ItemCode,ItemName|ItemSub1
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <Category("Extend - エラーチェック")> _
        <DefaultValue("")> _
        <Description("特定のグループで重複した入力をエラーとする場合はそのグループ文字を設定します。複数の列をグループとする場合は、カンマをセパレータとし、パイプ文字で複数グループを指定できます。ex.ItemCode,ItemName|ItemSub1")> _
        Public Property IsDupeInput() As String
            Get
                ' Parsed at each ErrorCheckAll by MyDupeCheck: '|' separates groups and ','
                ' separates column names inside a group. Example "A,B|C" checks the A+B pair
                ' across rows and, separately, C alone. Every entry must be a column Name.
                Return _isDupeInput
            End Get
            Set(ByVal value As String)
                _isDupeInput = value
            End Set
        End Property

        ''' <summary>
        ''' 特定のグループでの重複エラーの判定で空白(Nothing)もエラーとする場合はTrueを設定します。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        <Description("特定のグループでの重複エラーの判定で空白(Nothing)もエラーとする場合はTrueを設定します。")> _
        <DefaultValue(False)> _
        Public Property IsDupeInputNullError() As Boolean
            Get
                ' When False, MyDupeCheck skips rows whose group columns are all empty text, so
                ' several blank rows are not reported as duplicates of each other.
                Return _isDupeInputNullError
            End Get
            Set(ByVal value As Boolean)
                _isDupeInputNullError = value
            End Set
        End Property

        ''' <summary>
        ''' 左固定列に行番号を表示する／しないを設定します。
        ''' また、描画する場合はどのように描画するかを設定します。
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <Category("Extend - 表示")> _
        <Description("左固定列に行番号を表示する／しないを設定します。また、描画する場合はどのように描画するかを設定します。")> _
        <DefaultValue(GetType(DrawHeaderSeqList), "None")> _
        Public Property DrawHeaderSeq() As DrawHeaderSeqList
            Get
                ' Read in OnCellPainting for row-header cells (ColumnIndex below zero).
                Return _drawHeaderSeq
            End Get
            Set(ByVal value As DrawHeaderSeqList)
                _drawHeaderSeq = value
            End Set
        End Property

        ''' <summary>
        ''' 左固定列に行番号を表示する場合の書式設定を行います。
        ''' 内部でString.Formatを使用して{0}に列番号を代入するため、
        ''' 指定文字には必ず{0}を含めてください。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 表示")> _
        <Browsable(True)> _
        <Description("左固定列に行番号を表示する場合の書式設定を行います。内部でString.Formatを使用して{0}に列番号を代入するため、指定文字には必ず{0}を含めてください。")> _
        <DefaultValue("( {0} )")> _
        Public Property DrawHeaderSeqFormatString() As String
            Get
                ' OnCellPainting only uses this when it contains "{0}"; otherwise it falls back to
                ' "( {0} )".
                Return _drawHeaderSeqFormatString
            End Get
            Set(ByVal value As String)
                _drawHeaderSeqFormatString = value
            End Set
        End Property

        ''' <summary>
        ''' エラー表示などで使用される項目の論理名を設定します
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(True)> _
        <Category("Extend - 表示")> _
        <Description("エラー表示などで使用される項目の論理名を設定します")> _
        <DefaultValue("")> _
        Public Property ViewItemName() As String
            Get
                ' Becomes the default file name in ShowSaveDialog when no stored export path
                ' exists; empty falls back to a fixed name.
                Return _viewItemName
            End Get
            Set(ByVal value As String)
                _viewItemName = value
            End Set
        End Property

        ''' <summary>
        ''' 必須入力に指定された列ヘッダ背景を指定色で描画するか設定します
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 表示")> _
        <Browsable(True)> _
        <Description("必須入力に指定された列ヘッダ背景を指定色で描画するか設定します")> _
        <DefaultValue(True)> _
        Public Property DrawMustInputHeader() As Boolean
            Get
                ' Combined in OnCellPainting with the column's IsMustInput (text) or IsMustSelect
                ' (combo) to decide whether the header gets the tint.
                Return _drawMustInputHeader
            End Get
            Set(ByVal value As Boolean)
                _drawMustInputHeader = value
            End Set
        End Property

        ''' <summary>
        ''' 必須入力に指定された列ヘッダ背景色を設定します。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 表示")> _
        <Browsable(True)> _
        <Description("必須入力に指定された列ヘッダ背景色を設定します。")> _
        <DefaultValue(GetType(Color), "DodgerBlue")> _
        Public Property DrawMustInputHeaderColor() As Color
            Get
                ' Painted over the header with alpha 30, so the header stays readable under a
                ' light wash of this colour.
                Return _drawMustInputHeaderColor
            End Get
            Set(ByVal value As Color)
                _drawMustInputHeaderColor = value
            End Set
        End Property

        ''' <summary>
        ''' フォーカス枠を描画するか設定します
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - 表示")> _
        <Browsable(True)> _
        <Description("フォーカス枠を描画するか設定します")> _
        <DefaultValue(True)> _
        Public Property DrawFocusLine() As Boolean
            Get
                ' When False, OnCellPainting paints every cell itself with all parts except Focus
                ' and marks the event handled.
                Return _drawFocusLine
            End Get
            Set(ByVal value As Boolean)
                _drawFocusLine = value
            End Set
        End Property


        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Stringでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemStr(ByVal columnIndex As Integer, ByVal rowIndex As Integer) As String
            Get
                ' Nothing becomes ""; any other value goes through VB CType, so an Integer 12
                ' returns "12".
                If Me.Item(columnIndex, rowIndex).Value Is Nothing Then
                    Return ""
                Else
                    Return CType(Me.Item(columnIndex, rowIndex).Value, String)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Stringでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemStr(ByVal columnName As String, ByVal rowIndex As Integer) As String
            Get
                If Me.Item(columnName, rowIndex).Value Is Nothing Then
                    Return ""
                Else
                    Return CType(Me.Item(columnName, rowIndex).Value, String)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Integerでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemInt(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal defValue As Integer) As Integer
            Get
                ' defValue is returned only for Nothing; other values go through VB CType, so "12"
                ' becomes 12 and text that cannot be converted raises InvalidCastException.
                If Me.Item(columnIndex, rowIndex).Value Is Nothing Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnIndex, rowIndex).Value, Integer)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Integerでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemInt(ByVal columnName As String, ByVal rowIndex As Integer, ByVal defValue As Integer) As Integer
            Get
                If Me.Item(columnName, rowIndex).Value Is Nothing Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnName, rowIndex).Value, Integer)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Longでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemLng(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal defValue As Long) As Long
            Get
                ' Same conversion rule as ItemInt, producing a Long.
                If Me.Item(columnIndex, rowIndex).Value Is Nothing Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnIndex, rowIndex).Value, Long)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Longでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemLng(ByVal columnName As String, ByVal rowIndex As Integer, ByVal defValue As Long) As Long
            Get
                If Me.Item(columnName, rowIndex).Value Is Nothing Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnName, rowIndex).Value, Long)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Doubleでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemDbl(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal defValue As Double) As Double
            Get
                ' Same conversion rule as ItemInt, producing a Double.
                If Me.Item(columnIndex, rowIndex).Value Is Nothing Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnIndex, rowIndex).Value, Double)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Doubleでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemDbl(ByVal columnName As String, ByVal rowIndex As Integer, ByVal defValue As Double) As Double
            Get
                If Me.Item(columnName, rowIndex).Value Is Nothing Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnName, rowIndex).Value, Double)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Decimalでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemDec(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal defValue As Decimal) As Decimal
            Get
                ' Same conversion rule as ItemInt, producing a Decimal.
                If Me.Item(columnIndex, rowIndex).Value Is Nothing Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnIndex, rowIndex).Value, Decimal)
                End If
            End Get
        End Property

        ''' <summary>
        ''' GridのCells()の戻り値がObjectであるため、
        ''' Decimalでの値操作を行うための関数です
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ItemDec(ByVal columnName As String, ByVal rowIndex As Integer, ByVal defValue As Decimal) As Decimal
            Get
                If Me.Item(columnName, rowIndex).Value Is Nothing Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnName, rowIndex).Value, Decimal)
                End If
            End Get
        End Property

        ''' <summary>
        ''' 独自のデフォルトセルスタイルを使用する場合はTrueを設定します。
        ''' Trueを設定した場合には、MyDefaultCellStyleNormal／
        ''' MyDefaultCellStyleReadOnlyの内容が各セルのDefaultCellStyleに反映されます。
        ''' フォームロード後にプログラムコードでセルのReadOnly属性を変更した場合は、
        ''' 手動でセル属性の再設定を行う必要があります。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - デザイン")> _
        <Browsable(True)> _
        <Description("独自のデフォルトセルスタイルを使用する場合はTrueを設定します。" & _
                     "Trueを設定した場合には、MyDefaultCellStyleNormal／MyDefaultCellStyleReadOnlyの内容が" & _
                     "各セルのDefaultCellStyleに反映されます。フォームロード後にプログラムコードでセルのReadOnly属性を変更した場合は、" & _
                     "手動でセル属性の再設定を行う必要があります。")> _
        <DefaultValue(False)> _
        Public Property UseMyDefaultCellStyle() As Boolean
            Get
                ' Checked by SetMyDefaultCellStyle; while False that method returns without
                ' touching any column style.
                Return _useMyDefaultCellStyle
            End Get
            Set(ByVal value As Boolean)
                _useMyDefaultCellStyle = value
            End Set
        End Property

        ''' <summary>
        ''' 編集可能セルのデフォルトスタイルを設定する情報を取得します。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - デザイン")> _
        <Browsable(True)> _
        <Description("編集可能セルのデフォルトスタイルを設定する情報を取得します。")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MyDefaultCellStyleNormal() As DataGridViewCellStyleExBase
            Get
                ' Also read by SetCellBackColor, which compares its BackColor with a freshly
                ' created style to decide whether the row's inherited colour should show.
                Return _myDefaultCellStyleNormal
            End Get
        End Property

        ''' <summary>
        ''' 編集不可(ReadOnly)セルのデフォルトスタイルを設定する情報を取得します。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - デザイン")> _
        <Browsable(True)> _
        <Description("編集不可(ReadOnly)セルのデフォルトスタイルを設定する情報を取得します。")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MyDefaultCellStyleReadOnly() As DataGridViewCellStyleExBase
            Get
                ' Its BackColor is applied to read-only cells by SetCellBackColor, independently
                ' of UseMyDefaultCellStyle.
                Return _myDefaultCellStyleReadOnly
            End Get
        End Property

        ''' <summary>
        ''' データ出力でヘッダ行を出力する場合はTrueを設定します。
        ''' </summary>
        ''' <remarks></remarks>
        <Category("Extend - データ出力")> _
        <Browsable(True)> _
        <Description("データ出力でヘッダ行を出力する場合はTrueを設定します。")> _
        <DefaultValue(True)> _
        Public Property IsExportHeader() As Boolean
            Get
                ' Read by ExportToCsv before the data rows are written.
                Return _isExportHeader
            End Get
            Set(ByVal value As Boolean)
                _isExportHeader = value
            End Set
        End Property

        ''' <summary>
        ''' 指定されたセルの読み取り状態を設定します。
        ''' </summary>
        Public WriteOnly Property CellReadOnly(ByVal columnIndex As Integer, ByVal rowIndex As Integer) As Boolean
            Set(ByVal value As Boolean)
                ' Resolves the column name and defers to the name overload so both share the
                ' change test and the background update.
                Me.CellReadOnly(Columns(columnIndex).Name, rowIndex) = value
            End Set
        End Property

        ''' <summary>
        ''' 指定された行の読み取り状態を設定します。
        ''' </summary>
        Public WriteOnly Property RowReadOnly(ByVal rowIndex As Integer) As Boolean
            Set(ByVal value As Boolean)
                ' Only acts on an actual change; then each cell's back colour is recomputed,
                ' because read-only and editable cells take their colour from different styles.
                If value <> Me.Rows(rowIndex).ReadOnly Then
                    Me.Rows(rowIndex).ReadOnly = value
                    For col As Integer = 0 To ColumnCount - 1
                        SetCellBackColor(Me.Rows(rowIndex).Cells(col))
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' 指定されたセルの読み取り状態を設定します。
        ''' </summary>
        Public WriteOnly Property CellReadOnly(ByVal columnName As String, ByVal rowIndex As Integer) As Boolean
            Set(ByVal value As Boolean)
                ' The colour is recomputed only when the ReadOnly state really changes.
                Dim cell As DataGridViewCell = Me.Item(columnName, rowIndex)
                If value <> cell.ReadOnly Then
                    cell.ReadOnly = value
                    SetCellBackColor(cell)
                End If
            End Set
        End Property
#End Region

#Region " メソッド(Private) "
        ''' <summary>
        ''' Read-only cells take MyDefaultCellStyleReadOnly.BackColor. Editable cells compare
        ''' MyDefaultCellStyleNormal.BackColor with that of a new DataGridViewCellStyleExBase: if
        ''' equal, the cell takes the row's inherited back colour so grid and alternating-row
        ''' colours show through; otherwise the configured Normal colour is used.
        ''' </summary>
        Private Sub SetCellBackColor(ByVal cell As DataGridViewCell)
            If cell.ReadOnly Then
                cell.Style.BackColor = Me.MyDefaultCellStyleReadOnly.BackColor
            Else
                Dim myStyle As New DataGridViewCellStyleExBase
                If myStyle.BackColor = Me.MyDefaultCellStyleNormal.BackColor Then
                    cell.Style.BackColor = Me.Rows(cell.RowIndex).InheritedStyle.BackColor
                Else
                    cell.Style.BackColor = Me.MyDefaultCellStyleNormal.BackColor
                End If
            End If
        End Sub

        ''' <summary>
        ''' ユーザーが値の変更を行なったかを返します
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property UserModified() As Boolean Implements IUserModified.UserModified
            Get
                ' The same three conditions make UserModifiedReset store an empty snapshot, so a
                ' disabled, hidden or read-only grid never reports changes.
                If Not Me.Enabled Then Return False
                If Not Me.Visible Then Return False
                If Me.ReadOnly = True Then Return False

                '対象列がない場合は変更なしとする
                Dim targetColumn As List(Of String) = GetModifiedTargetColumn()
                ' With no editable visible extended column there is nothing to compare.
                If targetColumn.Count = 0 Then
                    Return False
                End If

                ' The snapshot holds one entry per non-new row, so the add row is left out of the
                ' count. Example: three stored rows and a grid now showing five rows including the
                ' add row gives 4 ≠ 3, reported as modified.
                Dim addRow As Integer = 0
                If Me.AllowUserToAddRows Then
                    addRow = 1
                End If
                If Me._modifiedValue.Count <> Me.Rows.Count - addRow Then
                    Return True
                End If

                ' Rows are compared by position, so reordering rows with different values counts
                ' as a change. The column list is rebuilt here and must match the one used at
                ' UserModifiedReset, because the snapshot dictionary is indexed by these names.
                For i As Integer = 0 To Me.Rows.Count - addRow - 1
                    '該当行の値を取得
                    Dim hTag As Dictionary(Of String, Object) = Me._modifiedValue(i)

                    For Each cName As String In targetColumn
                        Dim currentValue As Object = Me.Item(cName, i).Value
                        Dim beforeValue As Object = hTag(cName)
                        ' Both Nothing: treated as equal.
                        If currentValue Is Nothing AndAlso beforeValue Is Nothing Then

                            'どちらも Nothing なら同じ
                        ElseIf currentValue Is Nothing OrElse beforeValue Is Nothing Then
                            'どちらかが Nothing なら違う
                            'ただし文字列の場合空白とnothing同じとする
                            If TypeOf currentValue Is String AndAlso
                                String.IsNullOrEmpty(Convert.ToString(currentValue)) Then
                                Continue For
                            End If
                            If TypeOf beforeValue Is String AndAlso
                                String.IsNullOrEmpty(Convert.ToString(beforeValue)) Then
                                Continue For
                            End If
                            Return True
                        Else
                            ' Equals is type-aware, so an Integer 1 and a Long 1 compare as
                            ' different.
                            If Not currentValue.Equals(beforeValue) Then
                                Return True
                            End If
                        End If
                    Next
                Next
                Return False
            End Get
        End Property

        ''' <summary>
        ''' ControlClear処理を実行します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ControlClear() Implements IControlClear.ControlClear
            ' Order: set the busy flag, raise ControlClearing (Cancel skips the clear and
            ' ControlCleared), remove data if IsControlClear, clear errors, raise ControlCleared;
            ' the Finally resets the flag on every path, including cancel.
            Try
                _isNowControlClear = True
                Dim clearingE As New ControlClearingEventArgs()
                RaiseEvent ControlClearing(Me, clearingE)
                If clearingE.Cancel = True Then
                    Exit Sub
                End If

                ' Three paths: a BindingSource is emptied, any other data source is detached, and
                ' an unbound grid has its rows removed.
                If _isControlClear Then
                    ' The base property is read and written directly, bypassing the shadowing
                    ' DataSource property of this class.
                    If MyBase.DataSource IsNot Nothing Then
                        If TypeOf MyBase.DataSource Is BindingSource Then

                            '初期値保有している項目が存在する場合を考慮し値をクリアしメソッドコールします
                            Dim formControl As Control = Nothing
                            ' The form's active control is remembered so focus can be handed back
                            ' after the list is emptied.
                            Try
                                If Me.FindForm Is Nothing = False Then
                                    formControl = Me.FindForm.ActiveControl
                                End If
                                If Me.CanFocus Then
                                    Me.Focus()
                                End If
                                ' Moving the cursor to the top editable cell and committing any
                                ' edit before Clear keeps an open editor from holding a row that
                                ' is about to disappear.
                                Me.SelectTopCell( _
                                    withCurrentCell:=True)
                                Me.EndEdit()
                                ' Suppresses OnCellEnter's automatic BeginEdit while the list
                                ' raises its change notifications; reset in the inner Finally.
                                _cellEnterForceNoEdit = True
                                Try
                                    Dim checkSource As BindingSource = CType(MyBase.DataSource, BindingSource)
                                    checkSource.Clear()
                                Finally
                                    _cellEnterForceNoEdit = False
                                End Try
                            Finally
                                If formControl Is Nothing = False Then
                                    formControl.Focus()
                                End If
                            End Try
                        Else
                            ' A non-BindingSource source has no DataSourceChanged handler attached
                            ' by the DataSource property, so the base setter alone is enough here.
                            MyBase.DataSource = Nothing
                        End If
                    Else
                        ' Rows are removed from last to first so the remaining indexes stay valid;
                        ' the add row is left in place. Example: four rows including the add row
                        ' gives cnt = 2, removing rows 2, 1 and 0.
                        Dim cnt As Integer = Me.Rows.Count - 1
                        If Me.AllowUserToAddRows Then
                            '追加行は残す
                            cnt -= 1
                        End If
                        For cIndex As Integer = cnt To 0 Step -1
                            Me.Rows.RemoveAt(cIndex)
                        Next
                    End If

                End If

                ' Runs even when IsControlClear is False, so error marks always go.
                ErrorClearAll()

                Dim clearedE As New ControlClearedEventArgs()
                RaiseEvent ControlCleared(Me, clearedE)

            Finally
                _isNowControlClear = False
            End Try
        End Sub

        ''' <summary>
        ''' クリアを実行します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ErrorClearAll()

            ' Each row's cells and row error are cleared first, then the grid-level provider text
            ' and message object.
            For rowIndex As Integer = 0 To Me.RowCount - 1
                ErrorClearRow(rowIndex)
            Next

            ' MyForm must resolve to a FormExBase; on another form this call fails.
            MyForm.MyErrProvider.SetError(Me, "")
            _gridErrorInfo = New InputErrorInfo()

        End Sub

        ''' <summary>
        ''' 指定された行のエラークリアを行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ErrorClearRow(ByVal rowIndex As Integer)
            ' Clears every cell in the row, then the row-level entry and text.
            For colIndex As Integer = 0 To Me.ColumnCount - 1
                ErrorClearCell(colIndex, rowIndex)
            Next
            ClearRowErrorItem(Me.Rows(rowIndex))
        End Sub

        ''' <summary>
        ''' 指定された行のエラークリアを行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ErrorClearRow(ByVal row As DataGridViewRow)
            ' Convenience overload that resolves the row's index.
            ErrorClearRow(row.Index)
        End Sub

        ''' <summary>
        ''' 指定されたセルのエラークリアを行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ErrorClearCell(ByVal cell As DataGridViewCell)
            ' A cell with no ErrorText is left alone, including any dictionary entry for it.
            If cell.ErrorText.Length = 0 Then
                Exit Sub
            End If
            ClearCellErrorItem(cell)
        End Sub

        ''' <summary>
        ''' 指定されたセルのエラークリアを行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ErrorClearCell(ByVal colIndex As Integer, ByVal rowIndex As Integer)
            ' Resolves the cell by position and defers to the cell overload.
            ErrorClearCell(Me.Item(colIndex, rowIndex))
        End Sub

        ''' <summary>
        ''' 指定されたセルのエラークリアを行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ErrorClearCell(ByVal colName As String, ByVal rowIndex As Integer)
            ErrorClearCell(Me.Item(colName, rowIndex))
        End Sub

        ''' <summary>
        ''' 選択行を削除します。
        ''' また、削除処理が実行された場合にはTrueを返します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function RowRemoveCurrent(ByVal isEvent As Boolean) As Boolean

            ' If the first selected cell lies in the add row, the current cell is set there (when
            ' the grid has focus) and the function exits returning the Boolean default, False.
            If Me.SelectedCells IsNot Nothing Then
                If Me.SelectedCells.Count >= 1 Then
                    Dim selectedCell As DataGridViewCell = Me.SelectedCells(0)
                    If Me.Rows(selectedCell.RowIndex).IsNewRow Then
                        '新規行が選択されていた場合は該当セルにフォーカスして処理抜け
                        Try
                            If Me.ContainsFocus Then
                                Me.CurrentCell = selectedCell
                            End If
                            Exit Function
                        Catch ex As Exception
                            Return False
                        End Try
                    End If
                End If
            End If

            ' With no current row nothing is deleted; a focused, enabled, visible grid gets its
            ' cursor put back on the top editable cell.
            If Me.CurrentRow Is Nothing Then
                If Me.ContainsFocus = True And
                    Me.Enabled = True And
                    Me.Visible = True Then
                    Me.SelectTopCell()
                End If
                Return False

            End If
            ' The add row is never removed.
            If Me.CurrentRow.IsNewRow Then
                Return False
            End If

            ' The old cursor position is kept so the cursor can be placed again after the row is
            ' gone.
            Dim rowIndex As Integer = Me.CurrentCellAddress.Y
            Dim colIndex As Integer = Me.CurrentCellAddress.X

            ' isEditEnd is True, so an open edit is committed before any delete event or message.
            If RowRemoveAt(Me.CurrentRow.Index, True, isEvent) = False Then
                Return False
            End If

            ' Repositions the cursor only when the grid still has focus and rows remain. Example
            ' without an add row: four rows, delete index 3 → RowCount 3 equals the old index, so
            ' the cursor goes to row 2; delete index 1 → the middle-row case keeps the cursor at
            ' index 1, now the former row 2.
            If Me.ContainsFocus = True And
                 Me.RowCount >= 1 Then
                ' Only one row is left, so the cursor goes to it in the remembered column.
                If Me.RowCount = 1 Then
                    '削除した行が一行の場合（この時点で追加行を除く）
                    Me.CurrentCell = Me.Item(colIndex, 0)
                    Me.CurrentCell.Selected = True
                ElseIf Me.RowCount = rowIndex AndAlso Me.Rows(rowIndex - 1).IsNewRow Then
                    '削除前選択していた行が最終行＋追加行有の場合（この時点で追加行を除く）
                    Me.CurrentCell = Me.Item(colIndex, Me.RowCount - 2)
                    Me.CurrentCell.Selected = True
                ElseIf Me.RowCount = rowIndex AndAlso Not Me.Rows(rowIndex - 1).IsNewRow Then
                    '削除前選択していた行が最終行＋追加行無の場合（この時点で追加行を除く）
                    Me.CurrentCell = Me.Item(colIndex, Me.RowCount - 1)
                    Me.CurrentCell.Selected = True
                Else
                    '削除前選択していた行が中間行の場合
                    Me.CurrentCell = Me.Item(colIndex, rowIndex)
                    Me.CurrentCell.Selected = True
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' 指定された行を削除します。
        ''' また、削除処理が実行された場合にはTrueを返します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function RowRemoveAt(ByVal index As Integer, ByVal isEditEnd As Boolean, ByVal isEvent As Boolean) As Boolean

            ' False for an empty grid, an index out of range or the add row; nothing is raised in
            ' those cases.
            If Me.RowCount <= 0 Then
                Return False
            End If

            If index < 0 OrElse Me.RowCount <= index Then
                Return False
            End If

            ' The add row cannot be deleted.
            If Me.Rows(index).IsNewRow Then
                Return False
            End If

            Try
                ' Commits an open edit under the force flag so ending the edit does not start a
                ' new editor.
                If isEditEnd Then
                    _cellEnterForceNoEdit = True
                    If Me.CurrentCell IsNot Nothing Then
                        If Me.CurrentCell.IsInEditMode Then
                            Me.EndEdit()
                        End If
                    End If
                End If

                ' The events describe CurrentRow; RowRemoveCurrent passes CurrentRow.Index, so the
                ' event row and the removed row are the same in that path.
                Dim removeRow As DataGridViewRow = Me.CurrentRow
                Dim rowCancel As Boolean = False

                ' UserPreDeletingRow is raised first and may cancel; only when it does not is the
                ' confirmation message shown.
                If isEvent Then
                    Dim removingE As New UserPreDeletingRowEventArgs(Me.CurrentRow)
                    removingE.Cancel = rowCancel
                    RaiseEvent UserPreDeletingRow(Me, removingE)
                    rowCancel = removingE.Cancel
                End If

                ' RowDeleteMsg returns False only when the message is enabled and the user
                ' answered No.
                If Not rowCancel Then
                    rowCancel = Not RowDeleteMsg()
                End If

                ' The combined cancel state goes through the base OnUserDeletingRow, which raises
                ' UserDeletingRow so handlers still get the last word; calling MyBase skips this
                ' class's override, so the pre-delete event and message are not repeated.
                If isEvent Then
                    Dim cancelE As New DataGridViewRowCancelEventArgs(Me.CurrentRow)
                    cancelE.Cancel = rowCancel
                    MyBase.OnUserDeletingRow(cancelE)
                    If cancelE.Cancel Then
                        Return False
                    End If
                End If
                ' RemoveRowAt removes bound rows through the currency manager and unbound rows
                ' directly.
                Me.RemoveRowAt(index)
                ' UserDeletedRow is raised through the base method, so this class's
                ' OnUserDeletedRow override (which reselects and resets the force flag) is not run
                ' here; the Finally below resets the flag instead.
                If isEvent Then
                    Dim removedE As New DataGridViewRowEventArgs(removeRow)
                    MyBase.OnUserDeletedRow(removedE)
                End If
            Finally
                ' Reset on every exit, including the cancel return above.
                _cellEnterForceNoEdit = False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' 現在行を１つ上下に移動します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RowMove(ByVal isDown As Boolean)
            ' No movement without a current row, on the add row, or with one row or fewer.
            If Me.CurrentRow Is Nothing Then
                Exit Sub
            End If
            If Me.CurrentRow.IsNewRow Then
                '新規行の場合の移動動作はしない
                Exit Sub
            End If
            ' One row cannot be swapped with anything.
            If Me.Rows.Count <= 1 Then
                Exit Sub
            End If

            ' The neighbour that trades places with the current row; the top row cannot go up and
            ' a row above the add row cannot go down.
            Dim targetRow As DataGridViewRow = Nothing
            If isDown = False Then
                If Me.CurrentRow.Index = 0 Then
                    Exit Sub
                End If
                targetRow = Me.Rows(Me.CurrentRow.Index - 1)
            Else
                If Me.CurrentRow.Index = Me.Rows.Count - 1 Then
                    Exit Sub
                End If
                If Me.Rows(Me.CurrentRow.Index + 1).IsNewRow Then
                    '追加行の位置には移動できない
                    Exit Sub
                End If
                targetRow = Me.Rows(Me.CurrentRow.Index + 1)
            End If

            ' An open edit is committed so the moved row carries its latest value.
            If Me.CurrentCell IsNot Nothing Then
                If Me.CurrentCell.IsInEditMode Then
                    Me.EndEdit()
                End If
            End If
            ' CurrentRow is known to be set here, so CurrentCell exists.
            Dim currentCol As Integer = Me.CurrentCell.ColumnIndex
            ' Where the row ends up. Example: current row 2 moving down gives 3; moving up gives
            ' 1.
            Dim movedIndex As Integer = If(isDown, Me.CurrentRow.Index + 1, Me.CurrentRow.Index - 1)

            Try
                ' Keeps OnCellEnter from opening an editor while rows are rearranged and the
                ' cursor is set.
                CellEnterForceNoEdit = True
                ' A bound grid rearranges the BindingSource list; this relies on Position matching
                ' the current grid row.
                If TypeOf DataSource Is BindingSource Then
                    Dim currentSource As BindingSource = CType(Me.DataSource, BindingSource)
                    ' Example with Position 2 moving up: item 1 is taken out, item 2 shifts to
                    ' index 1, and item 1 is inserted at 2, giving item0, item2, item1. Moving
                    ' down takes out item 3 and inserts it at 2, before the current item.
                    Dim pos As Integer = currentSource.Position
                    ' Both branches reinsert the neighbour at the current position, which pushes
                    ' the current item one step in the required direction.
                    If Not isDown Then
                        'オブジェクトを入れ替える
                        Dim obj As Object = currentSource(pos - 1)

                        ' 指定したオブジェクトを削除する
                        currentSource.RemoveAt(pos - 1)

                        ' 現在位置に挿入する
                        currentSource.Insert(pos, obj)
                    Else
                        'オブジェクトを入れ替える
                        Dim obj As Object = currentSource(pos + 1)

                        ' 指定したオブジェクトを削除する
                        currentSource.RemoveAt(pos + 1)

                        ' 現在位置に挿入する
                        currentSource.Insert(pos, obj)
                    End If

                Else
                    '行項目を削除する
                    Me.Rows.RemoveAt(targetRow.Index)
                    ' After the neighbour's removal the current row has a new index. Moving up:
                    ' current 2, neighbour 1 removed, current is now 1, neighbour reinserted at 2.
                    ' Moving down: neighbour 3 removed and reinserted at 2, pushing the current
                    ' row to 3.
                    If Not isDown Then
                        Me.Rows.Insert(Me.CurrentRow.Index + 1, targetRow)
                    Else
                        Me.Rows.Insert(Me.CurrentRow.Index, targetRow)
                    End If
                End If

                ' The cursor follows the moved row, as in RowMoveMost.
                Me.CurrentCell = Me.Item(currentCol, movedIndex)
                ' The selection is reset to the whole moved row.
                If Me.CurrentRow IsNot Nothing Then
                    Me.ClearSelection()
                    Me.CurrentRow.Selected = True
                End If
            Finally
                CellEnterForceNoEdit = False
            End Try
        End Sub

        ''' <summary>
        ''' 現在行を最上行／最下行への移動を行います
        ''' 既存のメソッドとは統一性がありませんが、グリッドの公開プロパティの追加や
        ''' 隠蔽メソッドの修正が出来ない為、このような形として開発されています
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RowMoveMost(ByVal isDown As Boolean)
            'RowMoveメソッドと同様に移動チェック
            If Me.CurrentRow Is Nothing Then
                Exit Sub
            End If
            ' Unlike RowMove, this version also requires a current cell, since its column is used
            ' to place the cursor afterwards.
            If Me.CurrentCell Is Nothing Then
                Exit Sub
            End If
            If Me.CurrentRow.IsNewRow Then
                '新規行の場合の移動動作はしない
                Exit Sub
            End If
            If Me.Rows.Count <= 1 Then
                Exit Sub
            End If
            ' The same edge limits as RowMove: the top row cannot go up and the row above the add
            ' row cannot go down.
            If isDown = False Then
                If Me.CurrentRow.Index = 0 Then
                    Exit Sub
                End If
            Else
                If Me.CurrentRow.Index = Me.Rows.Count - 1 Then
                    Exit Sub
                End If
                If Me.Rows(Me.CurrentRow.Index + 1).IsNewRow Then
                    '追加行の位置には移動できない
                    Exit Sub
                End If
            End If

            ' Commits an open edit before the row is taken out.
            If Me.CurrentCell.IsInEditMode Then
                Me.EndEdit()
            End If

            Dim currentCol As Integer = Me.CurrentCell.ColumnIndex

            Try
                CellEnterForceNoEdit = True
                ' The bound path takes the current object out of the BindingSource and reinserts
                ' it at index 0 or appends it at the end of the list.
                If TypeOf DataSource Is BindingSource Then
                    Dim currentSource As BindingSource = CType(Me.DataSource, BindingSource)
                    ' Current is read before RemoveAt so the object is not lost.
                    Dim targetObject As Object = currentSource.Current
                    currentSource.RemoveAt(currentSource.Position)

                    'ControlClear実行中にもコールされるため
                    'Me.Rows.Add等は使用しないこと
                    If Not isDown Then
                        '最上行へ移動
                        currentSource.Insert(0, targetObject)
                    Else
                        '最終行へ移動
                        currentSource.Add(targetObject)
                    End If


                Else
                    ' The row object itself is removed and reinserted, so its cells and values
                    ' travel with it.
                    Dim movingRow As DataGridViewRow = Me.CurrentRow
                    '行項目を削除する
                    Me.Rows.RemoveAt(movingRow.Index)
                    If Not isDown Then
                        '最上行へ移動
                        Me.Rows.Insert(0, movingRow)
                    Else
                        '最終行へ移動
                        '新規行は最終行にある前提の処理
                        Me.Rows.Add(movingRow)
                    End If
                End If

                ' The cursor goes to the top row, or to the last row that is not the add row, in
                ' the same column.
                Me.ClearSelection()
                ' Moving up puts the row at index 0.
                If isDown = False Then
                    '最上行移動
                    Me.CurrentCell = Me.Item(currentCol, 0)
                Else
                    '最終行移動(新規行は最終行にある前提の処理)
                    If Me.Rows(Me.Rows.Count - 1).IsNewRow AndAlso
                        Me.Rows.Count >= 2 Then
                        '新規行を除いた最終行に移動
                        Me.CurrentCell = Me.Item(currentCol, Me.Rows.Count - 2)
                    Else
                        '列最終行
                        Me.CurrentCell = Me.Item(currentCol, Me.Rows.Count - 1)
                    End If
                End If
                ' The whole row is selected at its new position.
                Me.CurrentRow.Selected = True
            Finally
                CellEnterForceNoEdit = False
            End Try
        End Sub

        ''' <summary>
        ''' 指定された列のチェックボックスセル一括選択を行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CheckBoxCellSelect(ByVal cName As String, ByVal value As Boolean)
            ' The CType fails when the named column is not a DataGridViewCheckBoxColumn.
            CheckBoxCellSelect(CType(Me.Columns(cName), DataGridViewCheckBoxColumn), value)
        End Sub

        ''' <summary>
        ''' 指定された列のチェックボックスセル一括選択を行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CheckBoxCellSelect(ByVal cIndex As Integer, ByVal value As Boolean)
            CheckBoxCellSelect(CType(Me.Columns(cIndex), DataGridViewCheckBoxColumn), value)
        End Sub

        ''' <summary>
        ''' 指定された列のチェックボックスセル一括選択を行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CheckBoxCellSelect(ByVal column As DataGridViewCheckBoxColumn, ByVal value As Boolean)

            ' Nothing to do on an empty grid.
            If Me.Rows.Count <= 0 Then
                Exit Sub
            End If

            ' TrueValue and FalseValue are read from the cell in row 0 and written to every row,
            ' so all rows must share them.
            Dim setValue As Object = Nothing
            If value Then
                setValue = DirectCast(Me.Item(column.Index, 0), DataGridViewCheckBoxCell).TrueValue
            Else
                setValue = DirectCast(Me.Item(column.Index, 0), DataGridViewCheckBoxCell).FalseValue
            End If

            ' The loop covers every row, the add row included.
            For rowIndex As Integer = 0 To Me.Rows.Count - 1
                Me.Item(column.Index, rowIndex).Value = setValue
            Next
            ' Forces an immediate repaint of the new check states.
            Me.Refresh()
        End Sub

        ''' <summary>
        ''' 現在のカーソル位置のセルが編集可能かを調査します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function IsCellEdit() As Boolean
            ' With no current cell the address is (-1, -1), which the guard in the index overload
            ' turns into False.
            Dim address As Point = Me.CurrentCellAddress
            Return IsCellEdit(address.X, address.Y)
        End Function


        ''' <summary>
        ''' 指定列・指定行のセルが編集可能かを調査します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function IsCellEdit(ByVal colName As String, _
                                    ByVal rowIndex As Integer) As Boolean
            ' Resolves the name to an index via the cell and defers to the index overload.
            Return IsCellEdit(Me.Item(colName, rowIndex).ColumnIndex, rowIndex)
        End Function

        ''' <summary>
        ''' 指定列・指定行のセルが編集可能かを調査します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function IsCellEdit(ByVal colIndex As Integer, _
                                    ByVal rowIndex As Integer) As Boolean
            ' Tests in order: valid indexes, grid not read-only, cell visible (a hidden row or
            ' column hides it), cell not read-only.
            If colIndex < 0 OrElse rowIndex < 0 Then Return False

            '編集できないモードの場合
            If Me.ReadOnly Then Return False

            '非表示列
            If Not Me.Item(colIndex, rowIndex).Visible Then Return False

            '読み取り専用
            If Me.Item(colIndex, rowIndex).ReadOnly Then Return False

            Return True
        End Function

        ''' <summary>
        ''' カーソルの移動先にある次の編集可能セルを検索します。
        ''' この関数はTabキー移動のためのものです
        ''' </summary>
        ''' <returns>移動できた場合はTrue／移動できなかった場合はFalse</returns>
        ''' <remarks></remarks>
        Public Function SelectNextCell() As Boolean
            ' Moves from the current cell address.
            Dim address As Point = Me.CurrentCellAddress
            Return SelectNextCell(address.X, address.Y)
        End Function


        ''' <summary>
        ''' カーソルの移動先にある次の編集可能セルを検索します。
        ''' この関数はTabキー移動のためのものです
        ''' </summary>
        ''' <param name="colName">移動元列名</param>
        ''' <param name="rowIndex">移動元行位置</param>
        ''' <returns>移動できた場合はTrue／移動できなかった場合はFalse</returns>
        ''' <remarks></remarks>
        Public Function SelectNextCell(ByVal colName As String, _
                                       ByVal rowIndex As Integer) As Boolean
            Return SelectNextCell(Me.Item(colName, rowIndex).ColumnIndex, rowIndex)
        End Function

        ''' <summary>
        ''' カーソルの移動先にある次の編集可能セルを検索します。
        ''' この関数はTabキー移動のためのものです
        ''' </summary>
        ''' <param name="colIndex">移動元列位置</param>
        ''' <param name="rowIndex">移動元行位置</param>
        ''' <returns>移動できた場合はTrue／移動できなかった場合はFalse</returns>
        ''' <remarks></remarks>
        Public Function SelectNextCell(ByVal colIndex As Integer, _
                                       ByVal rowIndex As Integer) _
                                       As Boolean
            ' GridDefault moves straight down in the same column without any editability check,
            ' stopping at the last row.
            Select Case _cellMoveMode
                Case CellMoveModeType.GridDefault
                    ' RowCount includes the add row, so GridDefault can land on it.
                    If rowIndex >= Me.RowCount - 1 Then
                        Return False
                    End If
                    Me.CurrentCell = Me.Item(colIndex, rowIndex + 1)
                Case CellMoveModeType.NoMove
                    Return False
                ' Every other mode is searched in MySelectMoveCell, which honours editability and
                ' CellTabStop.
                Case Else
                    Return MySelectNextCell( _
                        colIndex, rowIndex, _cellMoveMode)
            End Select
        End Function

        ''' <summary>
        ''' カーソルの移動先にある前の編集可能セルを検索します。
        ''' すべてのセルが調査範囲に達した場合にはFalseを返します。
        ''' この関数はバックTabキー移動のためのものです。
        ''' </summary>
        ''' <returns>移動できた場合はTrue／移動できなかった場合はFalse</returns>
        ''' <remarks></remarks>
        Public Function SelectBackCell() As Boolean
            Dim address As Point = Me.CurrentCellAddress
            Return SelectBackCell(address.X, address.Y)
        End Function


        ''' <summary>
        ''' カーソルの移動先にある前の編集可能セルを検索します。
        ''' すべてのセルが調査範囲に達した場合にはFalseを返します。
        ''' この関数はバックTabキー移動のためのものです。
        ''' </summary>
        ''' <param name="colName">移動元列名</param>
        ''' <param name="rowIndex">移動元行位置</param>
        ''' <returns>移動できた場合はTrue／移動できなかった場合はFalse</returns>
        ''' <remarks></remarks>
        Public Function SelectBackCell(ByVal colName As String, _
                                       ByVal rowIndex As Integer) As Boolean
            Return SelectBackCell(Me.Item(colName, rowIndex).ColumnIndex, rowIndex)
        End Function


        ''' <summary>
        ''' カーソルの移動先にある前の編集可能セルを検索します。
        ''' すべてのセルが調査範囲に達した場合にはFalseを返します。
        ''' この関数はバックTabキー移動のためのものです。
        ''' </summary>
        ''' <param name="colIndex">移動元列位置</param>
        ''' <param name="rowIndex">移動元行位置</param>
        ''' <returns>移動できた場合はTrue／移動できなかった場合はFalse</returns>
        ''' <remarks></remarks>
        Public Function SelectBackCell(ByVal colIndex As Integer, _
                                       ByVal rowIndex As Integer) As Boolean

            ' The backward twin of SelectNextCell: GridDefault steps one row up, NoMove refuses,
            ' and other modes are searched backwards.
            Select Case _cellMoveMode
                Case CellMoveModeType.GridDefault
                    If rowIndex <= 0 Then
                        Return False
                    End If
                    Me.CurrentCell = Me.Item(colIndex, rowIndex - 1)
                Case CellMoveModeType.NoMove
                    Return False
                Case Else
                    Return MySelectBackCell( _
                        colIndex, rowIndex, _cellMoveMode)
            End Select
        End Function

        ''' <summary>
        ''' 一番上行の編集可能セルを選択します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Function SelectTopCell() As Boolean
            ' Selects without making the cell current.
            Return SelectTopCell(False)
        End Function

        ''' <summary>
        ''' 一番上行の編集可能セルを選択します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Function SelectTopCell(ByVal withCurrentCell As Boolean) As Boolean
            ' Scans rows top to bottom and columns left to right, skipping hidden rows and
            ' columns, and selects the first editable cell. withCurrentCell also makes it the
            ' current cell, but only when row 0 is not the add row.
            Try
                If Me.Enabled Then
                    If RowCount >= 1 Then
                        For rIndex As Integer = 0 To RowCount - 1

                            '非表示行
                            If Not Rows(rIndex).Visible Then
                                Continue For
                            End If

                            For cIndex As Integer = 0 To Columns.Count - 1
                                '非表示列は調査しません
                                If Not Me.Columns(cIndex).Visible Then
                                    Continue For
                                End If

                                ' IsCellEdit also rules out a read-only grid or cell.
                                If Me.IsCellEdit(cIndex, rIndex) Then
                                    If withCurrentCell And
                                        RowCount >= 1 And
                                        Not Me.Rows(0).IsNewRow Then
                                        Me.CurrentCell = Me.Item(cIndex, rIndex)
                                    End If
                                    Me.ClearSelection()
                                    Me.Item(cIndex, rIndex).Selected = True
                                    Return True
                                End If
                            Next
                        Next
                    End If
                End If

                ' Also returned when the grid is disabled or no editable cell exists; only an
                ' exception gives False.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' すべてのセットエラーチェックを行います。
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ErrorCheckAll() As Boolean
            '前処理
            ClearAllErrorItem()

            ' Runs before the NoCheck and visibility tests, so empty rows are removed even when no
            ' checking follows; removing them first keeps blank rows from being flagged.
            ExcuteDeleteEmptyRows()

            ' ClearAllErrorItem above has already removed old marks, so a skipped check leaves a
            ' clean grid.
            If _runErrorCheck = ControlErrorCheckMode.NoCheck Then
                'エラーチェックを行わない
                Return True
            End If

            ' The three skip conditions return True, treating the grid as valid.
            If Me.Visible = False AndAlso
                _isErrorCheckForHide = False Then
                Return True
            End If
            If Me.Enabled = False AndAlso
                _isErrorCheckForDisabled = False Then
                Return True
            End If
            If Me.ReadOnly AndAlso
                _isErrorCheckForReadOnly = False Then
                Return True
            End If


            '本処理
            Dim gridBeginE As New GridBeginErrorCheckingEventArgs()
            ' A Cancel here passes the whole grid without any built-in or handler checks.
            RaiseEvent GridBeginErrorChecking(Me, gridBeginE)
            If gridBeginE.Cancel Then
                Return True
            End If

            ' Built-in grid-level start check: at least one data row when IsMustLineInput is set.
            If Not MyErrorCheckGridBegin() Then
                Return False
            End If

            ' Handler messages at this point become grid errors and stop the check before any cell
            ' is examined.
            Dim gridBeginedE As New GridBeginErrorCheckedEventArgs()
            RaiseEvent GridBeginErrorChecked(Me, gridBeginedE)
            If gridBeginedE.ErrorMessage.Count > 0 Then
                SetGridErrorItem(gridBeginedE.ErrorMessage)
                Return False
            End If

            ' Counters for cells and rows that failed; only their sum matters below.
            Dim cntErrorCell As Long = 0
            Dim cntErrorRow As Long = 0
            'マイパターン
            For r As Integer = 0 To RowCount - 1
                'セルエラーチェック
                If Rows(r).IsNewRow Then
                    '新規行はチェックしない
                    Continue For
                End If

                '非表示行
                If Not Rows(r).Visible Then
                    Continue For
                End If

                ' Every visible cell in a row is checked even after one fails, so all bad cells
                ' get marks; the row-level check runs only when no cell in that row failed.
                ' Example: a row with two bad cells adds 2 to cntErrorCell and skips
                ' ErrorCheckRow.
                Dim cellError As Boolean = False
                For c As Integer = 0 To Me.Columns.Count - 1
                    '非表示列
                    If Not Me.Columns(c).Visible Then
                        Continue For
                    End If

                    ' ErrorCheckCell without isUserInput, so the per-column uniqueness test is not
                    ' applied during this full check.
                    If Not ErrorCheckCell(c, r) Then
                        cntErrorCell += 1
                        cellError = True
                    End If
                Next
                '行エラーチェック
                If Not cellError Then
                    'セルエラーがある場合は行エラーをみない
                    If Not ErrorCheckRow(r) Then
                        cntErrorRow += 1
                    End If
                End If
            Next

            ' Grid-end checks (duplicate groups, required checkbox columns) only run once every
            ' cell and row is valid.
            If (cntErrorCell + cntErrorRow) > 0 Then
                'これ以降の処理を行っても無駄なので終了
                Return False
            End If


            '後処理
            'マイパターン
            Dim gridEndE As New GridEndErrorCheckingEventArgs()
            ' A Cancel here passes the grid even though the end checks did not run.
            RaiseEvent GridEndErrorChecking(Me, gridEndE)
            If gridEndE.Cancel Then
                Return True
            End If
            ' Runs both the duplicate check and the required-checkbox check; either failing stops
            ' here.
            If Not MyErrorCheckGridEnd() Then
                Return False
            End If
            ' Messages from this handler are stored but do not return at once; IsErrorAll below
            ' turns them into a False result.
            Dim gridEndedE As New GridEndErrorCheckedEventArgs()
            RaiseEvent GridEndErrorChecked(Me, gridEndedE)
            If gridEndedE.ErrorMessage.Count > 0 Then
                SetGridErrorItem(gridEndedE.ErrorMessage)
            End If
            ' Any error stored during the run, by built-in checks or handlers, makes the result
            ' False.
            If Me.IsErrorAll Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' 指定された位置のセルのエラーチェックを実行する
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ErrorCheckCell(ByVal col As Integer, _
                                       ByVal row As Integer) As Boolean

            ' Checks the cell's committed value, treated as non-user input.
            Return ErrorCheckCell(col, row, Me.Item(col, row).Value, False)
        End Function


        ''' <summary>
        ''' 指定された位置のセルのエラーチェックを実行する
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ErrorCheckCell(ByVal col As Integer, _
                                       ByVal row As Integer, _
                                       ByVal isUserInput As Boolean) As Boolean
            ' Checks the committed value with the caller's isUserInput flag.
            Return ErrorCheckCell(col, row, Me.Item(col, row).Value, isUserInput)
        End Function

        ''' <summary>
        ''' 指定された位置のセルのエラーチェックを実行する
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ErrorCheckCell(ByVal col As Integer, _
                                       ByVal row As Integer, _
                                       ByVal editValue As Object) As Boolean
            ' Checks an explicit value, treated as non-user input.
            Return ErrorCheckCell(col, row, editValue, False)
        End Function


        ''' <summary>
        ''' 指定された位置のセルのエラーチェックを実行する
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ErrorCheckCell(ByVal col As Integer, _
                                        ByVal row As Integer, _
                                        ByVal editValue As Object, _
                                        ByVal isUserInput As Boolean) As Boolean

            'マイパターン
            'セル エラークリア
            ClearCellErrorItem(Me.Item(col, row))
            '編集できないセル＆チェック無効ならスキップ
            If Not IsCellEdit(col, row) AndAlso _
                Not _isErrorCheckForCellEdit Then
                ' The old error on the cell is already gone, so a cell skipped here ends up with
                ' no mark.
                Return True
            End If

            ' A Cancel from CellErrorChecking passes the cell without built-in checks.
            Dim cellE As New CellErrorCheckingEventArgs(Me.Item(col, row), Me, isUserInput)
            RaiseEvent CellErrorChecking(Me, cellE)
            If cellE.Cancel Then
                Return True
            End If

            ' MyErrorCheckCell stores its own message on failure, so only the result is needed
            ' here.
            If Not MyErrorCheckCell(col, row, editValue, isUserInput) Then
                Return False
            End If


            ' Handlers can add messages for checks beyond the built-in ones.
            Dim celledE As New CellErrorCheckedEventArgs(Me.Item(col, row), Me, isUserInput)
            RaiseEvent CellErrorChecked(Me, celledE)
            If celledE.ErrorMessage.Count > 0 Then
                SetCellErrorItem(Me.Item(col, row), celledE.ErrorMessage)
                Return False
            Else
                ' A valid cell also updates its linked text/combo partner; the result of that
                ' update is not used here.
                ExcuteCellLinkTextToCombo(Me.Item(col, row))
                Return True
            End If

        End Function

        ''' <summary>
        ''' 行のエラーチェックを実行します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ErrorCheckRow(ByVal row As Integer) As Boolean
            ' Clears the row's error, raises RowErrorChecking, then RowErrorChecked; only messages
            ' added to RowErrorChecked decide the result.
            Dim targetRow As DataGridViewRow = Me.Rows(row)

            '行 エラークリア
            ClearRowErrorItem(targetRow)

            ' The arguments of this event are not read afterwards.
            Dim rowE As New RowErrorCheckingEventArgs(targetRow, Me)
            RaiseEvent RowErrorChecking(Me, rowE)

            Dim rowedE As New RowErrorCheckedEventArgs(targetRow, Me)
            RaiseEvent RowErrorChecked(Me, rowedE)

            ' Any message from a handler marks the row as failed.
            If rowedE.ErrorMessage.Count > 0 Then
                SetRowErrorItem(targetRow, rowedE.ErrorMessage)
                Return False
            End If
            Return True

        End Function


        ''' <summary>
        ''' ErrorProviderにエラーを追加します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetCellErrorItem(ByVal cell As DataGridViewCell, ByVal errMsg As String)
            ' Single-message convenience overload.
            Dim errMsgList As New List(Of String)
            errMsgList.Add(errMsg)
            SetCellErrorItem(cell, errMsgList)
        End Sub

        ''' <summary>
        ''' ErrorProviderにエラーを追加します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetCellErrorItem(ByVal cell As DataGridViewCell, _
                         ByVal errMsgList As List(Of String))
            ' Messages accumulate per cell: a cell that already has an entry gets the new messages
            ' appended.
            If Me._cellErrorInfoList.ContainsKey(cell) = False Then
                Me._cellErrorInfoList.Add(cell, New InputErrorInfo())
            End If

            '過去にエラーがあるセルなら追加
            Dim currentError As InputErrorInfo = Me._cellErrorInfoList.Item(cell)

            ' AddError is called once per message, in list order.
            For Each errMsg As String In errMsgList
                currentError.AddError(errMsg)
            Next

            ' The cell shows InputErrorInfo's text for a vbCrLf argument, with literal "\n"
            ' sequences in messages turned into line breaks.
            cell.ErrorText = currentError(vbCrLf).Replace("\n", vbCrLf)

        End Sub

        ''' <summary>
        ''' ErrorProviderにエラーを追加します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetRowErrorItem(ByVal row As DataGridViewRow, ByVal errMsg As String)
            Dim errMsgList As New List(Of String)
            errMsgList.Add(errMsg)
            SetRowErrorItem(row, errMsgList)
        End Sub

        ''' <summary>
        ''' ErrorProviderにエラーを追加します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetRowErrorItem(ByVal row As DataGridViewRow, _
                         ByVal errMsgList As List(Of String))
            ' Same accumulation as for cells, keyed by the row object.
            If Me._rowErrorInfoList.ContainsKey(row) = False Then
                Me._rowErrorInfoList.Add(row, New InputErrorInfo())
            End If

            '過去にエラーがある行なら追加
            Dim currentError As InputErrorInfo = Me._rowErrorInfoList.Item(row)

            For Each errMsg As String In errMsgList
                currentError.AddError(errMsg)
            Next

            ' Same text rule as for cells, shown in the row's ErrorText.
            row.ErrorText = currentError(vbCrLf).Replace("\n", vbCrLf)

        End Sub

        ''' <summary>
        ''' ErrorProviderにエラーを追加します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetGridErrorItem(ByVal errMsg As String)
            Dim errMsgList As New List(Of String)
            errMsgList.Add(errMsg)
            SetGridErrorItem(errMsgList)
        End Sub

        ''' <summary>
        ''' ErrorProviderにエラーを追加します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetGridErrorItem(ByVal errMsgList As List(Of String))
            ' Grid-level messages accumulate in _gridErrorInfo and are shown by the form's error
            ' provider next to the grid itself, not in any cell.
            For Each errMsg As String In errMsgList
                _gridErrorInfo.AddError(errMsg)
            Next
            ' _errorProviderSetting lets each grid choose its own display options.
            MyForm.MyErrProvider.SetError(Me, _
                            _gridErrorInfo(vbCrLf), _
                            _errorProviderSetting)
        End Sub

        ''' <summary>
        ''' 現在セルの「リンク文字列➝コンボボックス」を連動する設定の
        ''' 値制御を実行します。
        ''' コンボボックスのリストに含まれるテキストが連動テキストボックスに入力された場合に
        ''' 該当の連動コンボボックスのデフォルト値を設定し直します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ExcuteCellLinkTextToCombo() As Boolean
            ' Applies to the current cell; CurrentCell must be set.
            Return ExcuteCellLinkTextToCombo(Me.CurrentCell)
        End Function
        Public Function ExcuteCellLinkTextToCombo(ByVal cname As String, ByVal rindex As Integer) As Boolean
            Return ExcuteCellLinkTextToCombo(Me.Item(cname, rindex))
        End Function
        Public Function ExcuteCellLinkTextToCombo(ByVal cindex As Integer, ByVal rindex As Integer) As Boolean
            Return ExcuteCellLinkTextToCombo(Me.Item(cindex, rindex))
        End Function
        ''' <summary>
        ''' 指定セルの「リンク文字列➝コンボボックス」を連動する設定の
        ''' 値制御を実行します。
        ''' コンボボックスのリストに含まれるテキストが連動テキストボックスに入力された場合に
        ''' 該当の連動コンボボックスのデフォルト値を設定し直します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ExcuteCellLinkTextToCombo(ByVal cell As DataGridViewCell) As Boolean

            ' Two directions: a text column with LinkComboColumnName pushes its value to the
            ' combo; a combo column with LinkTextColumnName pushes its value to the text column.
            ' Other columns return False.
            If TypeOf Me.Columns(cell.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then
                Dim textColumn As DataGridViewTextBoxColumnExBase = _
                    CType(Me.Columns(cell.ColumnIndex), DataGridViewTextBoxColumnExBase)

                ' No link configured counts as success.
                If textColumn.LinkComboColumnName.Length = 0 Then
                    Return True
                End If

                ' The CType fails when the named column is not an extended combo column.
                Dim comboColumn As DataGridViewComboBoxColumnExBase = _
                    CType(Me.Columns(textColumn.LinkComboColumnName), _
                    DataGridViewComboBoxColumnExBase)

                ' A combo without list data cannot accept anything; MyErrorCheckForTextBox reports
                ' this False as a data mismatch.
                If comboColumn.DataSource Is Nothing Then
                    Return False
                End If

                ' Emptied text also empties the linked combo and counts as success.
                If cell.Value Is Nothing Then
                    Me.Item(textColumn.LinkComboColumnName, cell.RowIndex).Value = Nothing
                    Return True
                End If

                ' Already in step: nothing is written, so no change events are raised.
                If Me.Item(textColumn.LinkComboColumnName, cell.RowIndex).Value IsNot Nothing _
                    AndAlso cell.Value.Equals(Me.Item(textColumn.LinkComboColumnName, cell.RowIndex).Value) Then
                    'テキストボックスとコンボボックスに入力がある場合且つ
                    '同じ値の場合は何も行わない
                    Return True
                End If

                ' When SharedReflection.IsListKey accepts the text value for the combo's
                ' DataSource and ValueMember, the combo takes the same value; otherwise the combo
                ' is cleared and False is returned.
                If SharedReflection.IsListKey(comboColumn.DataSource, _
                        comboColumn.ValueMember, cell.Value) Then
                    Me.Item(textColumn.LinkComboColumnName, cell.RowIndex).Value = cell.Value
                    Return True
                Else
                    ' The combo loses its value so it cannot show a stale choice.
                    Me.Item(textColumn.LinkComboColumnName, cell.RowIndex).Value = Nothing
                    Return False
                End If


            ElseIf TypeOf Me.Columns(cell.ColumnIndex) Is DataGridViewComboBoxColumnExBase Then
                ' Combo to text direction: the combo's value is copied into the linked text
                ' column.
                Dim comboColumn As DataGridViewComboBoxColumnExBase = _
                    CType(Me.Columns(cell.ColumnIndex), DataGridViewComboBoxColumnExBase)

                ' No link configured counts as success.
                If comboColumn.LinkTextColumnName.Length = 0 Then
                    Return True
                End If

                ' The CType fails when the named column is not an extended text column.
                Dim textColumn As DataGridViewTextBoxColumnExBase = _
                        CType(Me.Columns(comboColumn.LinkTextColumnName), DataGridViewTextBoxColumnExBase)

                '未選択の場合は連動の結果をOK扱いとしない
                If cell.Value Is Nothing OrElse CType(cell.Value, String).Length = 0 Then
                    ' An empty combo selection reports False but leaves the text column unchanged.
                    Return False
                End If

                ' Values already equal: nothing is written.
                If cell.Value.Equals(Me.Item(comboColumn.LinkTextColumnName, cell.RowIndex).Value) Then
                    '入力の同じ値の場合は何も行わない
                    Return True
                End If

                ' The text column takes the combo value itself, not its display text.
                Me.Item(comboColumn.LinkTextColumnName, cell.RowIndex).Value = cell.Value
                Return True
            Else
                ' Nothing in a Boolean function yields False for any other column type.
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' 指定列の「リンク文字列➝コンボボックス」を連動する設定の
        ''' 値制御を実行します。
        ''' コンボボックスのリストに含まれるテキストが連動テキストボックスに入力された場合に
        ''' 該当の連動コンボボックスのデフォルト値を設定し直します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ExcuteCellLinkTextToCombo(ByVal cname As String)

            ' Runs the per-cell link for every non-add row of the named column.
            For rIndex As Integer = 0 To Me.RowCount - 1

                If Me.Rows(rIndex).IsNewRow Then
                    Continue For
                End If

                ExcuteCellLinkTextToCombo(Me.Item(cname, rIndex))
            Next

        End Sub
        ''' <summary>
        ''' Index version of the per-column link.
        ''' </summary>
        Public Sub ExcuteCellLinkTextToCombo(ByVal cindex As Integer)
            For rIndex As Integer = 0 To Me.RowCount - 1

                If Me.Rows(rIndex).IsNewRow Then
                    Continue For
                End If

                ExcuteCellLinkTextToCombo(Me.Item(cindex, rIndex))
            Next

        End Sub

        ''' <summary>
        ''' 「リンク文字列➝コンボボックス」及び「リンク・コンボボックス➝文字列」を連動する設定の
        ''' 値制御を実行に伴う
        ''' グリッドのデータバインド後に連動している場合の
        ''' コンボボックスタイプ列の設定を更新します
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ExcuteCellLinkTextToComboRefresh()

            ' Only columns implementing IGridItemLink with IsAutoLink and IsMustLinkExcute both
            ' True are resynchronised; this runs after each data source change.
            For colIndex As Integer = 0 To Me.Columns.Count - 1
                Dim currentColumn As System.Windows.Forms.DataGridViewColumn = Me.Columns(colIndex)
                If TypeOf currentColumn Is IGridItemLink = False Then
                    Continue For
                End If

                Dim itemLink As IGridItemLink = _
                    CType(currentColumn, IGridItemLink)
                ' IsAutoLink False skips the column entirely.
                If itemLink.IsAutoLink Then
                    '自動連携実行
                    If itemLink.IsMustLinkExcute = False Then
                        Continue For
                    End If
                    ExcuteCellLinkTextToCombo(colIndex)
                End If
            Next

        End Sub

#End Region

#Region " 公開メソッド"

        ''' <summary>
        ''' チェックボックス列で[ ＣＨＥＣＫ ]状態の行インデックスのコレクションを取得します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function GetCheckedRowIndexs(ByVal colIndex As Integer) As List(Of Integer)
            ' Checked and unchecked lookups share MyGetCheckedRowIndexs, differing only in the
            ' first argument.
            Return MyGetCheckedRowIndexs(True, colIndex)
        End Function
        ''' <summary>
        ''' チェックボックス列で[ ＣＨＥＣＫ ]状態の行インデックスのコレクションを取得します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function GetCheckedRowIndexs(ByVal colName As String) As List(Of Integer)
            Return MyGetCheckedRowIndexs(True, Me.Columns(colName).Index)
        End Function
        ''' <summary>
        ''' チェックボックス列で[ ＣＨＥＣＫ ]状態でない行インデックスのコレクションを取得します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function GetUnCheckedRowIndexs(ByVal colIndex As Integer) As List(Of Integer)
            Return MyGetCheckedRowIndexs(False, colIndex)
        End Function
        ''' <summary>
        ''' チェックボックス列で[ ＣＨＥＣＫ ]状態でない行インデックスのコレクションを取得します
        ''' </summary>
        ''' <remarks></remarks>
        Public Function GetUnCheckedRowIndexs(ByVal colName As String) As List(Of Integer)
            Return MyGetCheckedRowIndexs(False, Me.Columns(colName).Index)
        End Function
        ''' <summary>
        ''' Compares each non-add row's FormattedValue, converted to Boolean, with the requested
        ''' state. Example: rows checked, unchecked, checked give [0, 2] for checked and [1] for
        ''' unchecked.
        ''' </summary>
        Private Function MyGetCheckedRowIndexs(ByVal checked As Boolean, ByVal colIndex As Integer) As List(Of Integer)
            Dim result As New List(Of Integer)
            If Me.RowCount <= 0 Then
                Return result
            End If

            ' Only extended checkbox columns are accepted; any other column type throws a
            ' BaseException.
            If TypeOf Me.Columns(colIndex) Is DataGridViewCheckBoxColumnExBase Then

            Else
                Throw New BaseException( _
                    "チェック状態の行取得でセルタイプが拡張チェックボックス以外が引き渡されました。", False)
            End If

            Dim targetColumn As DataGridViewCheckBoxColumnExBase = _
                    DirectCast(Me.Columns(colIndex), DataGridViewCheckBoxColumnExBase)

            For rowIndex As Integer = 0 To Me.Rows.Count - 1
                If Me.Rows(rowIndex).IsNewRow Then
                    Continue For
                End If

                ' FormattedValue is used so the result reflects the check state as displayed, not
                ' the raw stored value.
                If checked = CType(Me.Item(colIndex, rowIndex).FormattedValue, Boolean) Then
                    result.Add(rowIndex)
                End If
            Next

            Return result
        End Function
        ''' <summary>
        ''' Myグリッドスタイルの反映処理を行います。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetMyDefaultCellStyle()
            ' Applies the style to every column in index order.
            For cIndex As Integer = 0 To Columns.Count - 1
                SetMyDefaultCellStyle(cIndex)
            Next
        End Sub
        ''' <summary>
        ''' Myグリッドスタイルの反映処理を行います。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetMyDefaultCellStyle(ByVal cname As String)
            ' Resolves the named column and defers to the column overload.
            SetMyDefaultCellStyle(Columns(cname))
        End Sub

        ''' <summary>
        ''' Myグリッドスタイルの反映処理を行います。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetMyDefaultCellStyle(ByVal cindex As Integer)
            SetMyDefaultCellStyle(Columns(cindex))
        End Sub
        ''' <summary>
        ''' Myグリッドスタイルの反映処理を行います。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetMyDefaultCellStyle(ByVal column As System.Windows.Forms.DataGridViewColumn)
            'フラグがオフならば規定値を反映するのみであるので
            '処理を抜ける
            If Me._useMyDefaultCellStyle = False Then
                Exit Sub
            End If

            ' The column's ReadOnly state chooses which template applies.
            Dim defStyle = Me._myDefaultCellStyleNormal
            If column.ReadOnly Then
                defStyle = Me._myDefaultCellStyleReadOnly
            End If

            ' Only five properties are copied into the column's DefaultCellStyle: back colour,
            ' font, fore colour and the two selection colours.
            Dim targetStyle As DataGridViewCellStyle = column.DefaultCellStyle
            targetStyle.BackColor = defStyle.BackColor
            targetStyle.Font = defStyle.Font
            targetStyle.ForeColor = defStyle.ForeColor
            targetStyle.SelectionBackColor = defStyle.SelectionBackColor
            targetStyle.SelectionForeColor = defStyle.SelectionForeColor
            targetStyle = Nothing


        End Sub

        ''' <summary>
        ''' 指定行のデフォルトスタイルを規定値に戻します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetRowStyleDefaultBackColor( _
            ByVal row As Integer)
            ' Out-of-range rows are ignored rather than raising.
            If row < 0 Then
                Exit Sub
            End If
            If row >= Me.Rows.Count Then
                Exit Sub
            End If

            ' Each cell is recomputed with the same rule used when its ReadOnly state changes.
            For col As Integer = 0 To Me.ColumnCount - 1
                SetCellBackColor(Me.Item(col, row))
            Next
        End Sub

        ''' <summary>
        ''' 指定行の背景色を指定色で設定します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetRowStyleBackColor( _
            ByVal row As Integer, ByVal bkColor As Color)
            If row < 0 Then
                Exit Sub
            End If
            If row >= Me.Rows.Count Then
                Exit Sub
            End If

            For col As Integer = 0 To Me.ColumnCount - 1
                Me.Item(col, row).Style.BackColor = bkColor
            Next
        End Sub

        ''' <summary>
        ''' 指定行の背景色が規定値の場合に引数で指定された値で上書きします。
        ''' （交互表示のグリッドが標準）
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetRowStyleBackColor( _
            ByVal row As Integer, ByVal bkColor As Color, ByVal value As Integer)
            If row < 0 Then
                Exit Sub
            End If
            If row >= Me.Rows.Count Then
                Exit Sub
            End If

            ' Shifts each channel by value and clamps it to 0–255. Example: bkColor (250, 240,
            ' 100) with value 10 gives (255, 250, 110).
            Dim rValue As Integer = bkColor.R + value
            Dim gValue As Integer = bkColor.G + value
            Dim bValue As Integer = bkColor.B + value

            ' Clamping keeps Color.FromArgb from rejecting channels outside 0–255.
            If rValue < 0 Then rValue = 0
            If rValue > 255 Then rValue = 255
            If gValue < 0 Then gValue = 0
            If gValue > 255 Then gValue = 255
            If bValue < 0 Then bValue = 0
            If bValue > 255 Then bValue = 255

            ' The three-argument FromArgb makes the colour fully opaque.
            Dim bkColorNew As Color = _
                Color.FromArgb( _
                    rValue, _
                    gValue, _
                    bValue)

            For col As Integer = 0 To Me.ColumnCount - 1
                Dim tagCell As DataGridViewCell = Me.Item(col, row)
                Dim beforeColor As Color = _
                    Me.Columns(col).InheritedStyle.BackColor

                ' A column whose inherited back colour equals White in all four channels gets
                ' bkColor unchanged; any other column gets the shifted colour, so tinted columns
                ' stay distinguishable.
                If beforeColor.A = Color.White.A AndAlso
                    beforeColor.R = Color.White.R AndAlso
                    beforeColor.G = Color.White.G AndAlso
                    beforeColor.B = Color.White.B Then

                    tagCell.Style.BackColor = bkColor

                Else

                    ' Sets a per-cell style, which overrides the column and row styles.
                    tagCell.Style.BackColor = bkColorNew

                End If

            Next
        End Sub

        ''' <summary>
        ''' グリッドのデータを保存ダイアログで指定されたファイルへ
        ''' CSV形式で保存します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ExportDialogToCsv(ByVal isErrorEmptyRow As Boolean) As Boolean
            ' The dialog is wrapped in a lambda so it only appears after the empty-row check has
            ' passed.
            Return ExportToCsv( _
                isErrorEmptyRow, _
                Function() ShowSaveDialog( _
                    GridDataExportTypeList.Csv, Nothing))
        End Function

        ''' <summary>
        ''' グリッドのデータを指定されたファイルへCSV形式で保存します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ExportDirectToCsv(ByVal isErrorEmptyRow As Boolean, _
                                          ByVal fileName As String) As Boolean
            ' The lambda returns the fixed name, so no dialog is shown.
            Return ExportToCsv( _
                isErrorEmptyRow, _
                Function() fileName)
        End Function

        ''' <summary>
        ''' グリッドのデータをCSV形式で保存します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ExportToCsv(ByVal isErrorEmptyRow As Boolean, _
                                          ByVal getFileName As Func(Of String)) As Boolean
            ' With isErrorEmptyRow, a grid with no data rows shows an error and exports nothing.
            If Not ExportErrorEmptyRow(isErrorEmptyRow) Then
                Return False
            End If

            ' Nothing means the dialog was cancelled; no file is created.
            Dim targetFilePath As String = getFileName.Invoke()
            If targetFilePath Is Nothing Then
                Return False
            End If

            ' The writer is disposed by Using, which also runs if writing fails.
            Using csv As New ExportCsvWriter()
                csv.Open(targetFilePath, False)
                Dim icnt As Integer = 0
                ' Every field is written with IsEncircle True and a comma delimiter.
                csv.IsEncircle = True
                csv.Delimiter = ","

                ' The header holds the HeaderText of every visible column that the rows export.
                If _isExportHeader Then
                    '列ヘッダ書込み
                    For cIndex As Integer = 0 To Me.ColumnCount - 1
                        ' The header skips hidden columns and column types other than text, combo
                        ' and checkbox, so it lines up with the data fields written below.
                        If Not Me.Columns(cIndex).Visible Then
                            Continue For
                        End If
                        ' Subclasses of the three base column types also pass, since TypeOf
                        ' matches derived types.
                        If Not (TypeOf Me.Columns(cIndex) Is DataGridViewTextBoxColumn OrElse
                            TypeOf Me.Columns(cIndex) Is DataGridViewComboBoxColumn OrElse
                            TypeOf Me.Columns(cIndex) Is DataGridViewCheckBoxColumn) Then
                            Continue For
                        End If
                        csv.WriteFieldAppend( _
                               Me.Columns(cIndex).HeaderText)
                    Next
                    ' Closes the header record.
                    csv.WriteFieldEnd()
                End If

                For rIndex As Integer = 0 To Me.Rows.Count - 1
                    Dim exportRow As DataGridViewRow = Me.Rows(rIndex)

                    ' The add row and hidden rows are never written or counted.
                    If exportRow.IsNewRow Then
                        Continue For
                    End If

                    If Not exportRow.Visible Then
                        '非表示行は出力しない
                        Continue For
                    End If

                    For cIndex As Integer = 0 To Me.ColumnCount - 1
                        Dim currentCol As System.Windows.Forms.DataGridViewColumn = Me.Columns(cIndex)

                        If Not currentCol.Visible Then
                            '非表示列は出力しない
                            Continue For
                        End If

                        ' The same column filter as the header, so each data field lines up with
                        ' its heading.
                        If TypeOf currentCol Is DataGridViewTextBoxColumn OrElse
                            TypeOf currentCol Is DataGridViewComboBoxColumn OrElse
                            TypeOf currentCol Is DataGridViewCheckBoxColumn Then

                            Dim csvValue As String = ""
                            Dim cellValue As Object = exportRow.Cells(cIndex).Value

                            ' Combo cells export their display text (FormattedValue) rather than
                            ' the stored key.
                            If cellValue IsNot Nothing AndAlso
                                TypeOf currentCol Is DataGridViewComboBoxColumn Then
                                '表示されている文字が格納される様にする
                                csvValue = Convert.ToString( _
                                    exportRow.Cells(cIndex).FormattedValue)

                            ElseIf TypeOf currentCol Is DataGridViewCheckBoxColumn Then
                                'チェックボックス列の場合はチェック状態を
                                '表す文字に変換する
                                csvValue = "チェックＯＦＦ"
                                ' Only values whose text parses as a Boolean can give the ON text;
                                ' a stored 1 or a custom TrueValue string fails TryParse and is
                                ' written as OFF.
                                Dim checkValue As Boolean = False
                                If cellValue IsNot Nothing Then
                                    If Boolean.TryParse(cellValue.ToString(), _
                                        checkValue) Then
                                        If checkValue Then
                                            csvValue = "チェックＯＮ"
                                        Else
                                            csvValue = "チェックＯＦＦ"
                                        End If
                                    End If
                                End If

                            ElseIf cellValue IsNot Nothing Then
                                '単純に入力された値ならそのまま文字列にする
                                csvValue = Convert.ToString(cellValue)
                            End If
                            ' Empty and Nothing values are written as an empty field.
                            csv.WriteFieldAppend(csvValue)

                        End If
                    Next
                    csv.WriteFieldEnd()
                    ' Counts written data rows. The message formats it with "#,##0", so 1234 shows
                    ' as "1,234".
                    icnt += 1
                Next
                ' The completion message is shown before Using closes the writer.
                MessageBoxExBase.ShowInformation( _
                    MsgEnumInformation.ExcuteComp, _
                    String.Format("出力件数：{0}件", icnt.ToString("#,##0")))
            End Using

            Return True
        End Function

        Private Function ExportErrorEmptyRow(ByVal isErrorEmptyRow As Boolean) As Boolean
            ' With AllowUserToAddRows the add row is not data. Example: Rows.Count 1 with the add
            ' row gives 1 <= 1, so the export is refused.
            Dim addRow As Integer = 0
            If Me.AllowUserToAddRows Then
                addRow = 1
            End If

            ' The empty test only applies when the caller asks for it.
            If isErrorEmptyRow AndAlso
                Me.Rows.Count <= addRow Then
                MessageBoxExBase.ShowError("出力対象のデータ(行)が存在しません。")
                Return False
            End If
            Return True
        End Function

        Private Function ShowSaveDialog(ByVal exportType As GridDataExportTypeList, _
                                       ByVal initDir As String) As String

            ' The dialog instance belongs to the grid and is reused, so its last settings carry
            ' over between exports.
            Dim csvDialog As SaveFileDialog = _exportFileDialog.MySaveFileDialog

            csvDialog.Title = "データ保存先を指定してください"

            '[ControlValueManagementPath] 取得  [Form名.Grid名.DataExport]
            Dim beforeFilePath As String = Nothing
            ' A previously saved path is read from the value management file under the key built
            ' by GetSaveExportFilePathKey, using SharedIO.SimpleXmlDocumentRead.
            If System.IO.File.Exists(MyForm.SharedInfo.ControlValueManagementPath) Then
                '値管理ファイルが存在する場合は前回の保存先を取得
                beforeFilePath = SharedIO.SimpleXmlDocumentRead( _
                                MyForm.SharedInfo.ControlValueManagementPath, _
                                GetSaveExportFilePathKey(), Nothing)
            End If

            ' With no stored path, the caller's directory and the grid's ViewItemName are used.
            If beforeFilePath Is Nothing Then
                '履歴での値が存在しない場合は渡されたパスを採用する
                Try
                    ' Nothing equals "" in VB string comparison, so a Nothing initDir leaves
                    ' InitialDirectory unchanged; errors from an invalid path are ignored.
                    If initDir <> "" Then
                        csvDialog.InitialDirectory = initDir
                    End If
                Catch ex As Exception
                End Try
                ' ViewItemName is the default name; an empty one falls back to a fixed file name.
                csvDialog.FileName = Me.ViewItemName
                If csvDialog.FileName = "" Then
                    csvDialog.FileName = "明細出力データ"
                End If

            Else
                '履歴での値が存在する場合はその履歴の値を引き継ぐ
                '初期化ディレクトリとファイル名を履歴の文字列から設定
                Try
                    ' The stored full path is split into directory and file name; a malformed path
                    ' is ignored and the dialog keeps its current values.
                    csvDialog.InitialDirectory = System.IO.Path.GetDirectoryName(beforeFilePath)
                    csvDialog.FileName = System.IO.Path.GetFileName(beforeFilePath)
                Catch ex As Exception
                End Try

            End If

            ' Filter and default extension follow the export type.
            Select Case exportType
                Case GridDataExportTypeList.Csv
                    csvDialog.DefaultExt = "csv"
                    csvDialog.Filter = "ＣＳＶファイル|*.csv"
                Case GridDataExportTypeList.Xls
                    csvDialog.DefaultExt = "xls"
                    csvDialog.Filter = "エクセルファイル|*.xls"
            End Select


            ' Cancel returns Nothing, so the stored path only changes when a file is actually
            ' chosen.
            If csvDialog.ShowDialog() <> DialogResult.OK Then
                Return Nothing
            End If
            '[ControlValueManagementPath] 更新  [Form名.Grid名.DataExport]
            SharedIO.SimpleXmlDocumentWrite( _
                MyForm.SharedInfo.ControlValueManagementPath, _
                GetSaveExportFilePathKey(), csvDialog.FileName, True, True)

            ' The chosen full path is both stored and returned.
            Return csvDialog.FileName
        End Function

        Private Function GetSaveExportFilePathKey() As String
            ' Key form "FormName.GridName.DataExport"; for example form "Form1" with grid "Grid1"
            ' gives "Form1.Grid1.DataExport", so each grid on each form keeps its own last path.
            Return String.Format("{0}.{1}.DataExport", _
                MyForm.Name, Me.Name)
        End Function

        ''' <summary>
        ''' Events can only be raised inside the declaring class, so column classes in the same
        ''' assembly raise the search events through these methods.
        ''' </summary>
        Protected Friend Sub OnColumnControlSearching(ByVal e As ColumnControlSearchingEventArgs)
            RaiseEvent ColumnControlSearching(Me, e)
        End Sub
        Protected Friend Sub OnColumnControlSearched(ByVal e As ColumnControlSearchedEventArgs)
            RaiseEvent ColumnControlSearched(Me, e)
        End Sub
        Protected Friend Sub OnColumnUserControlSearch(ByVal e As ColumnUserControlSearchEventArgs)
            RaiseEvent ColumnUserControlSearch(Me, e)
        End Sub


        ''' <summary>
        ''' Runs the default-values logic for any row the caller names, not only when the grid asks
        ''' for it.
        ''' </summary>
        Protected Friend Sub OnDefaultValuesNeededForce(ByVal rowIndex As Integer)
            '新規行に対して、既定値を設定する処理を強制的に実行する
            OnDefaultValuesNeeded(New DataGridViewRowEventArgs(Me.Rows(rowIndex)))
        End Sub

        ''' <summary>
        ''' Mono's DataGridView does not remove a bound row from its data source, so a bound row is
        ''' removed through the currency manager, as the grid on .NET does by itself.
        ''' </summary>
        Private Sub RemoveRowAt(ByVal index As Integer)
            ' A bound row is removed through the CurrencyManager for DataSource and DataMember, so
            ' the underlying list loses the item too; unbound rows are removed from Rows directly.
            If Me.DataSource IsNot Nothing Then
                CType(Me.BindingContext(Me.DataSource, Me.DataMember), CurrencyManager).RemoveAt(index)
            Else
                Me.Rows.RemoveAt(index)
            End If
        End Sub

        ''' <summary>
        ''' DeleteEmptyRowsプロパティの設定値に一致する自動削除モードの実行を行います
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ExcuteDeleteEmptyRows()

            ' Only None disables the cleanup; any other mode runs it.
            If DeleteEmptyRows = DeleteEmptyRowsType.None Then
                Exit Sub
            End If

            If Me.RowCount = 0 Then
                Exit Sub
            End If

            ' A grid that holds only the add row has nothing to remove.
            If Me.RowCount = 1 AndAlso
                    Me.Rows(0).IsNewRow Then
                Exit Sub
            End If

            '行単位に調査
            Dim colHash As New List(Of Boolean)
            ' colHash gets one entry per row, including the add row and hidden rows (which stay
            ' False), so its index always equals the row index.
            For rowIndex As Integer = 0 To Me.RowCount - 1
                colHash.Add(False)

                If Me.Rows(rowIndex).IsNewRow Then
                    '新規行には適用しない
                    Continue For
                End If
                If Not Me.Rows(rowIndex).Visible Then
                    Continue For
                End If

                'すべての列が該当する場合に、削除準備(仮)
                colHash(rowIndex) = True
                ' A row starts marked for removal and stays marked only when every
                ' IDeleteEmptyRows column reports its value empty; other columns have no say, so
                ' with no such columns every visible data row qualifies.
                For colIndex As Integer = 0 To Me.ColumnCount - 1

                    ' Only columns implementing IDeleteEmptyRows define what an empty value is.
                    If Not TypeOf Me.Columns(colIndex) Is IDeleteEmptyRows Then
                        'IDeleteEmptyRowsを実装していない場合は適用しない
                        Continue For
                    End If
                    Dim currentColumn As IDeleteEmptyRows = _
                        CType(Me.Columns(colIndex), IDeleteEmptyRows)


                    ' One non-empty column is enough to keep the row.
                    If Not currentColumn.IsEmptyValue(Me.Item(colIndex, rowIndex).Value) Then
                        '該当行を削除予定から削除
                        colHash(rowIndex) = False
                    End If
                Next
            Next

            '確定の行削除処理
            For rowIndex As Integer = colHash.Count - 1 To 0 Step -1
                ' Rows are removed from the bottom up so the marked indexes of earlier rows stay
                ' valid.
                If colHash(rowIndex) Then
                    Me.RemoveRowAt(rowIndex)
                End If
            Next
        End Sub


        ''' <summary>
        ''' 値変更のチェック起点リセット処理を行います。
        ''' このメソッドは新規入力開始時などに呼ばれることを想定しています。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
            ' The snapshot is emptied first, so a disabled, hidden or read-only grid ends with an
            ' empty snapshot.
            _modifiedValue = New List(Of Dictionary(Of String, Object))
            If Not Me.Enabled Then Exit Sub
            If Not Me.Visible Then Exit Sub
            If Me.ReadOnly = True Then Exit Sub

            ' The column list here must match the one UserModified builds later, since values are
            ' looked up by these names.
            Dim targetColumn As List(Of String) = GetModifiedTargetColumn()
            If targetColumn.Count = 0 Then
                Exit Sub
            End If
            ' One dictionary per non-add row, in row order; UserModified compares by the same
            ' positions.
            For i As Integer = 0 To Me.Rows.Count - 1
                If Me.Rows(i).IsNewRow Then
                    Continue For
                End If
                ' Keyed by column Name.
                Dim hTag As New Dictionary(Of String, Object)
                For Each cName As String In targetColumn
                    hTag.Add(cName, Me.Item(cName, i).Value)
                Next
                _modifiedValue.Add(hTag)
            Next
        End Sub

        ''' <summary>
        ''' Lets column classes in the assembly raise CellUserEditError.
        ''' </summary>
        Protected Friend Sub OnCellUserEditError(ByVal e As CellUserEditErrorEventArgs)
            RaiseEvent CellUserEditError(Me, e)
        End Sub
#End Region

#Region "フィールド変数(Private)"

        ''' <summary>
        ''' RowsIndexベースになります
        ''' </summary>
        ''' <remarks></remarks>
        Private _modifiedValue As List(Of Dictionary(Of String, Object)) = New List(Of Dictionary(Of String, Object))

        ''' <summary>
        ''' Matches the DefaultValue(True) attribute on IsExportHeader, which only affects designer
        ''' serialization.
        ''' </summary>
        Private _isExportHeader As Boolean = True
#End Region


#Region "拡張変数群→変数の設定がある場合は設定が、ない場合は既存のGrid機能になる"


        ''' <summary>
        ''' Dialogでのキーイベントを補完するイベント
        ''' </summary>
        ''' <param name="keyData"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            ' The Finally restores the default cursor on every path.
            Try
                'マイパターン
                If Me.RowCount > 0 Then
                    ' With NoCheck, Enter and Tab fall through to the base handling and then to
                    ' ProcessDataGridViewKey.
                    If Me._runErrorCheck <> ControlErrorCheckMode.NoCheck Then
                        ' Modifier bits are masked off so Shift+Enter and Shift+Tab qualify; the
                        ' helpers reject Ctrl and Alt by reading the keyboard state.
                        If Me.IsMustEnterKeyProcess(CInt(keyData) And Not CInt(Keys.Modifiers)) OrElse Me.IsMustTabKeyProcess(CInt(keyData) And Not CInt(Keys.Modifiers)) Then
                            '対象キーの場合

                            If _editRowIndex < Me.RowCount AndAlso Me.Rows(_editRowIndex).IsNewRow Then
                                '新規行の場合

                                'ユーザー入力がない状態(空白選択)の場合
                                'は、次のコントロールに移動
                                If Me.EditingControl IsNot Nothing AndAlso
                                    Me.EditingControl.Text = "" Then

                                    ' In the add row with an empty editor, nothing is validated:
                                    ' Shift commits and moves back, otherwise IsNewRowNextControl
                                    ' decides whether focus leaves the grid.
                                    If SharedKeyboard.ShiftKeyDown() Then
                                        '前のセルに移動
                                        Try
                                            EndEdit()
                                        Catch ex As InvalidOperationException
                                        End Try
                                        SelectBackCell()
                                    ElseIf Me.IsNewRowNextControl Then
                                        '次のコントロールに移動
                                        Try
                                            EndEdit()
                                        Catch ex As InvalidOperationException
                                        End Try
                                        Try
                                            FindForm.SelectNextControl(Me, True, True, True, True)
                                        Catch ex As InvalidOperationException
                                        End Try
                                    End If
                                    ' The key is consumed even when no move happened.
                                    Return True
                                End If
                            End If

                            ' The pre-commit value is kept; for an editable combo the typed text
                            ' is used instead, so MyErrorCheckForComboBox can see that text the
                            ' list did not accept differs from the committed value.
                            Dim beforeValue As Object = Me.CurrentCell.Value
                            If Me.EditingControl IsNot Nothing AndAlso
                               TypeOf Me.EditingControl Is ComboBox Then
                                '文字が入力されたコンボの場合は入力されている状態の値を設定してチェックさせる
                                Dim comb As ComboBox = CType(Me.EditingControl, ComboBox)
                                ' A DropDownList combo cannot hold free text, so its committed
                                ' value is used.
                                If comb.DropDownStyle <> ComboBoxStyle.DropDownList Then
                                    beforeValue = comb.Text
                                End If
                            End If

                            ' The edited cell is kept: under Mono, EndEdit in the new row of an
                            ' unbound grid already moves the current cell to the next new-row line.
                            Dim edited As Point = Me.CurrentCellAddress
                            ' A commit that throws InvalidOperationException consumes the key
                            ' without moving.
                            Try
                                EndEdit()
                            Catch ex As InvalidOperationException
                                Return True
                            End Try

                            ' Only AllCheck validates on the key; on failure the cursor goes back
                            ' to the edited cell and CellUserEditError is raised.
                            If _runErrorCheck = ControlErrorCheckMode.AllCheck Then
                                If Not Me.ErrorCheckCell(edited.X, edited.Y, beforeValue, True) Then
                                    Me.CurrentCell = Me.Item(edited.X, edited.Y)
                                    Dim userEditErrorE As New CellUserEditErrorEventArgs(Me.CurrentCell)
                                    RaiseEvent CellUserEditError(Me, userEditErrorE)
                                    ' On error the cursor stays on (or goes back to) the cell and
                                    ' CellUserEditError is raised instead of moving.
                                    Return True
                                End If
                            End If

                            ' Movement starts from the edited cell address kept above, not from
                            ' wherever the commit left the cursor.
                            If SharedKeyboard.ShiftKeyDown() = True Then
                                SelectBackCell(edited.X, edited.Y)
                            Else
                                SelectNextCell(edited.X, edited.Y)
                            End If
                            Return True
                        End If
                    End If
                End If

                ' Any key not handled above keeps the standard dialog-key behaviour.
                Return MyBase.ProcessDialogKey(keyData)
            Finally
                'カーソルを必ず標準に戻します
                '念のために確認してますが、問題ない場合は
                '普通に標準のカーソルになっています
                If Cursor.Current Is Nothing Then
                    Cursor.Current = Cursors.Default
                End If
            End Try

        End Function


        ''' <summary>
        ''' Enter／Tabキーのキーイベント補完
        ''' </summary>
        ''' <param name="e"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

            ' Enter raises UserRowSelect for the current row before any movement.
            If Me.IsMustEnterKeyProcess(CInt(e.KeyCode)) AndAlso Me.CurrentRow IsNot Nothing Then
                Me.RaiseUserRowSelectEvent(Me.CurrentRow.Index)
            End If


            ' Enter and Tab (when automatic) replace the default move. Example with MaxEditRows 3:
            ' current row index 2 gives 3 > 3 False and the move proceeds; row index 3 gives 4 >
            ' 3, so Shift moves back, otherwise IsNewRowNextControl decides whether focus leaves
            ' the grid.
            If Me.IsMustEnterKeyProcess(CInt(e.KeyCode)) OrElse Me.IsMustTabKeyProcess(CInt(e.KeyCode)) Then
                '対象キーの場合
                '初期動作を阻止して操作を行う
                If CurrentCellAddress.Y + 1 > Me.MaxEditRows And
                    Me.MaxEditRows <> 0 Then
                    '次行への移動不可
                    If SharedKeyboard.ShiftKeyDown() = True Then
                        SelectBackCell()
                    ElseIf Me.IsNewRowNextControl Then
                        Try
                            FindForm.SelectNextControl(Me, True, True, True, True)
                        Catch ex As InvalidOperationException
                        End Try
                    End If
                    Return True
                End If

                ' Enter on an editable cell of an extended text or combo column opens the editor
                ' instead of moving, when IsBeginEditKeyPressEnter is set.
                If e.KeyCode = Keys.Enter AndAlso _
                    _isBeginEditKeyPressEnter AndAlso _
                    IsCellEdit() Then
                    If TypeOf Columns(CurrentCellAddress.X) Is DataGridViewTextBoxColumnExBase OrElse
                        TypeOf Columns(CurrentCellAddress.X) Is DataGridViewComboBoxColumnExBase Then
                        '編集可能なテキスト／コンボの場合はEnterキーで編集状態にする
                        BeginEdit(True)
                        Return True
                    End If
                End If
                ' Shift reverses direction for both Enter and Tab.
                If SharedKeyboard.ShiftKeyDown() = True Then
                    SelectBackCell()
                Else
                    SelectNextCell()
                End If
                Return True
            End If

            ' Other keys keep the grid's standard handling.
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        ''' <summary>
        ''' セル編集開始時の拡張制御イベント
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnCellBeginEdit(ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)

            ' Remembered so ProcessDialogKey can tell whether the edit is in the add row.
            _editRowIndex = e.RowIndex
            _editColIndex = e.ColumnIndex

            ' Editing the last row is cancelled once the rows already reach MaxEditRows data rows.
            ' Example: MaxEditRows 3 and RowCount 4 with e.RowIndex 3 → cancelled; RowCount 3 →
            ' allowed.
            If Me.MaxEditRows >= 1 AndAlso
              Me.RowCount >= Me.MaxEditRows + 1 AndAlso
              e.RowIndex >= Me.RowCount - 1 Then
                'マイパターン
                '最大入力可能行数に達している場合
                e.Cancel = True
                Exit Sub
            End If

            ' Text columns get their numeric length limit set first, then their displayed
            ' formatting removed so the user edits the plain value.
            If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then

                Dim clmText As DataGridViewTextBoxColumnExBase = _
                    CType(Me.Columns(e.ColumnIndex), DataGridViewTextBoxColumnExBase)

                '開始時の書式変換
                SetMaxLengthBeginEdit(clmText, e.ColumnIndex, e.RowIndex)
                ' Strips padding, slashes or leading zeros according to IsAutoFormat.
                AutoFormatEnter(clmText, e.ColumnIndex, e.RowIndex)

            ElseIf TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumnExBase Then
                Dim clmCombo As DataGridViewComboBoxColumnExBase = _
                    CType(Me.Columns(e.ColumnIndex), DataGridViewComboBoxColumnExBase)
                'リストの位置を最上位置にする
                If TypeOf clmCombo.DataSource Is BindingSource Then
                    ' The combo list is reset to its first position before editing starts.
                    CType(clmCombo.DataSource, BindingSource).Position = 0
                End If

            End If

            ' The base call raises CellBeginEdit after the adjustments above, so handlers see the
            ' prepared value.
            MyBase.OnCellBeginEdit(e)

        End Sub

        ''' <summary>
        ''' セル編集終了時の拡張制御イベント
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnCellEndEdit(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

            ' Text cells with a value are finished: length limit reset, byte truncation, end
            ' formatting, link update.
            If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumnExBase AndAlso
                Me.Item(e.ColumnIndex, e.RowIndex).Value IsNot Nothing Then
                Dim clmText As DataGridViewTextBoxColumnExBase = _
                        CType(Me.Columns(e.ColumnIndex), DataGridViewTextBoxColumnExBase)

                ' ItemStr gives the cell's text before any truncation.
                Dim cellValue As String = Me.ItemStr(e.ColumnIndex, e.RowIndex)

                ' Runs before the truncation below, so a numeric column is measured there against
                ' the reset limit of 32767.
                SetMaxLengthEndEdit(clmText, e.ColumnIndex, e.RowIndex)

                '文字長さ制限オーバー分の切捨て
                If clmText.IsMaxLengthSJis AndAlso _
                    SharedString.GetByteCount(cellValue) > _
                    clmText.MaxInputLength Then
                    '文字列を制限の長さで切り取り
                    Me.Item(e.ColumnIndex, e.RowIndex).Value = _
                        SharedString.ByteSubString(cellValue, clmText.MaxInputLength)
                End If

                ' Formatting is applied after truncation, so padding can extend the value back to
                ' MaxInputLength.
                AutoFormatLeave(clmText, e.ColumnIndex, e.RowIndex)
                ExcuteCellLinkTextToCombo(e.ColumnIndex, e.RowIndex)
            End If

            ' A dirty row triggers form validation, which commits the row to its data source.
            If Me.IsCurrentRowDirty Then
                FindForm.Validate()
            End If
            MyBase.OnCellEndEdit(e)
        End Sub

        ''' <summary>
        ''' TextBoxの入力制御
        ''' MaxLength制御
        ''' セルタイプ列の日付形式オートフォーマット
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnEditingControlShowing( _
                ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)

            ' The editing control is reused between cells, so each handler is removed before being
            ' added; RemoveHandler of a handler not attached does nothing, leaving exactly one
            ' subscription.
            If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
                Dim ctrl As DataGridViewTextBoxEditingControl = _
                    CType(e.Control, DataGridViewTextBoxEditingControl)

                'KeyPress競合を考慮し必ず先にRemoveHandlerする
                RemoveHandler ctrl.KeyDown, AddressOf EditingControlKeyDownForTextBox
                AddHandler ctrl.KeyDown, AddressOf EditingControlKeyDownForTextBox

                RemoveHandler ctrl.KeyPress, AddressOf EditingControlKeyPressForTextBox
                AddHandler ctrl.KeyPress, AddressOf EditingControlKeyPressForTextBox

                RemoveHandler ctrl.TextChanged, AddressOf EditingControlTextChangedForTextBox
                AddHandler ctrl.TextChanged, AddressOf EditingControlTextChangedForTextBox


                ' The column's ImeMode is copied into the editor each time it is shown.
                If TypeOf Columns(CurrentCellAddress.X) Is DataGridViewTextBoxColumnExBase Then
                    'IME制御対応
                    ctrl.ImeMode = CType(Columns(CurrentCellAddress.X), DataGridViewTextBoxColumnExBase).ImeMode
                End If

            ElseIf TypeOf e.Control Is DataGridViewComboBoxEditingControl Then

                ' Combo handling only applies to extended combo columns.
                If TypeOf Columns(CurrentCellAddress.X) Is DataGridViewComboBoxColumnExBase Then
                    Dim column As DataGridViewComboBoxColumnExBase
                    column = _
                        CType(Columns(CurrentCellAddress.X), DataGridViewComboBoxColumnExBase)

                    Dim ctrl As DataGridViewComboBoxEditingControl = _
                    CType(e.Control, DataGridViewComboBoxEditingControl)

                    ' The editor takes the column's DropDownStyle each time it is shown.
                    ctrl.DropDownStyle = column.DropDownStyle

                    ctrl.DrawMode = DrawMode.Normal
                    ' Multi-column lists are drawn by EditingControlDrawItemForComboBox, and the
                    ' dropdown width is the sum of the four setting widths. Example: widths 100,
                    ' 80, 0 and 0 give 180.
                    If column.IsMultiColumn Then
                        ctrl.DrawMode = DrawMode.OwnerDrawFixed
                        Dim totalWidth As Integer = 0
                        For Each multiSetting As ComboMultiColumnSetting In GetMultiColumnSettingList(column)
                            totalWidth += multiSetting.DisplayWidth
                        Next
                        column.DropDownWidth = totalWidth
                    End If

                    ' An empty cell shows no selected item instead of whatever the list last held.
                    If _isResetComboSelectIndex AndAlso _
                        CurrentCell IsNot Nothing AndAlso _
                       CurrentCell.Value Is Nothing Then
                        '未選択に設定
                        ctrl.SelectedIndex = -1
                    End If

                    'KeyPress競合を考慮し必ず先にRemoveHandlerする
                    'OnKeyDown.KeyPress・OnTextChangedを競合させない
                    RemoveHandler ctrl.DrawItem, AddressOf EditingControlDrawItemForComboBox
                    ' DrawItem only draws something when the column is multi-column.
                    AddHandler ctrl.DrawItem, AddressOf EditingControlDrawItemForComboBox

                    RemoveHandler ctrl.KeyDown, AddressOf EditingControlKeyDownForComboBox
                    AddHandler ctrl.KeyDown, AddressOf EditingControlKeyDownForComboBox

                    RemoveHandler ctrl.KeyPress, AddressOf EditingControlKeyPressForComboBox
                    AddHandler ctrl.KeyPress, AddressOf EditingControlKeyPressForComboBox

                    ' An editable combo with AutoComplete on is rejected with an exception naming
                    ' the column; only editable styles get the TextChanged handler that matches
                    ' typed text to list items.
                    If column.DropDownStyle <> ComboBoxStyle.DropDownList Then
                        If column.AutoComplete Then
                            Dim message As New System.Text.StringBuilder
                            message.Append("DropDownList以外が選択されたコンボボックス形式の列には、AutoComplete=Falseを指定してください。").AppendLine()
                            message.Append("列名(物理)：" & column.Name).AppendLine()
                            message.Append("列名(論理)：" & column.HeaderText)
                            Throw New Exception(message.ToString())
                        End If

                        'KeyPress競合を考慮し必ず先にRemoveHandlerする
                        'OnKeyDown.KeyPress・OnTextChangedを競合させない
                        RemoveHandler ctrl.TextChanged, AddressOf EditingControlTextChangedForComboBox
                        AddHandler ctrl.TextChanged, AddressOf EditingControlTextChangedForComboBox

                    End If

                End If
            End If


            ' The base call raises EditingControlShowing after this setup.
            MyBase.OnEditingControlShowing(e)

        End Sub

        Protected Overrides Sub OnCellEnter(ByVal e As DataGridViewCellEventArgs)
            ' Editing starts on entry only when not suppressed, the grid is the form's active
            ' control (compared by Name) and the cell is editable; FindForm must not be Nothing
            ' here.
            If Not _cellEnterForceNoEdit AndAlso
                Me.FindForm.ActiveControl IsNot Nothing AndAlso
                Me.FindForm.ActiveControl.Name = Me.Name AndAlso
                Me.IsCellEdit(e.ColumnIndex, e.RowIndex) Then
                ' Text columns open the editor only when IsBeginEditOnEnter is set.
                If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumn AndAlso
                    Me._isBeginEditOnEnter Then

                    BeginEdit(True)

                ElseIf TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then

                    ' Combo columns open the editor on entry regardless of IsBeginEditOnEnter.
                    BeginEdit(True)
                    ' The dropdown opens only with a combo editor present and IsEnterComboDropDown
                    ' set.
                    If Not Me.EditingControl Is Nothing And
                        TypeOf Me.EditingControl Is DataGridViewComboBoxEditingControl AndAlso
                        Me.IsEnterComboDropDown Then
                        Dim combEdit As DataGridViewComboBoxEditingControl = _
                            CType(Me.EditingControl, DataGridViewComboBoxEditingControl)
                        combEdit.DroppedDown = True
                    End If

                End If
            End If
            ' The base call raises CellEnter after the editor has opened.
            MyBase.OnCellEnter(e)
        End Sub

        ''' <summary>
        ''' 不正な値がセットされた時の対応
        ''' </summary>
        ''' <param name="displayErrorDialogIfNoHandler"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnDataError( _
            ByVal displayErrorDialogIfNoHandler As Boolean, _
            ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
            ' For extended combo columns a value that does not fit the list is cleared instead of
            ' showing the standard error dialog.
            If e.ColumnIndex >= 0 And _
                e.RowIndex >= 0 AndAlso _
                TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumnExBase Then
                Dim cValue As DataGridViewCell = _
                    Me.Item(e.ColumnIndex, e.RowIndex)
                ' The value is cleared first, so the check below sees Nothing; with IsMustSelect
                ' that stores a must-select error on the cell.
                cValue.Value = Nothing
                e.Cancel = False
                ' editValue is the new Nothing, so the editable-combo mismatch test cannot fire
                ' here.
                MyErrorCheckCell(e.ColumnIndex, e.RowIndex, cValue.Value, False)
            Else
                MyBase.OnDataError(displayErrorDialogIfNoHandler, e)
            End If
        End Sub

        Protected Overrides Sub OnCellFormatting(ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
            ' Header cells have ColumnIndex below zero and are skipped.
            If e.ColumnIndex >= 0 Then
                If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then
                    Dim clmText As DataGridViewTextBoxColumnExBase = _
                        CType(Me.Columns(e.ColumnIndex), DataGridViewTextBoxColumnExBase)


                    ' Only Numeric auto-format is handled; other settings leave the display to the
                    ' base.
                    Select Case clmText.IsAutoFormat
                        Case DataGridViewTextBoxColumnExBase.AutoFormatList.Numeric
                            If e.Value IsNot Nothing Then

                                ' The cell being edited shows the value without commas; this needs
                                ' e.Value to be a String.
                                If Me.CurrentCell IsNot Nothing AndAlso
                                    Me.IsCurrentCellInEditMode AndAlso
                                    Me.CurrentCell.Equals( _
                                    Me.Item(e.ColumnIndex, e.RowIndex)) Then
                                    e.Value = CType(e.Value, String).Replace(",", "")
                                    e.FormattingApplied = True
                                Else

                                    ' Outside editing, a parseable value is shown with thousands
                                    ' grouping. Example: MaxNumericSyosu 2 with "1234.5" uses
                                    ' "#,##0.00##########" and shows "1,234.50"; MaxNumericSyosu 0
                                    ' with "12.345" uses "#,##0.0##########" and shows "12.345";
                                    ' "1234" shows "1,234".
                                    Dim cellValue As Decimal = 0D
                                    If Decimal.TryParse(Convert.ToString(e.Value), _
                                        cellValue) Then
                                        Dim formatBuf As New System.Text.StringBuilder
                                        '小数点以下を指定されている場合は常時小数点以下を表示するように仕向けます
                                        formatBuf.Append("#,##0")
                                        ' MaxNumericSyosu sets how many decimals are always shown;
                                        ' the trailing '#' characters let longer decimals appear.
                                        If clmText.MaxNumericSyosu > 0 Then
                                            formatBuf.Append(".").Append("".PadRight(clmText.MaxNumericSyosu, "0"c)).Append("##########")
                                        ElseIf Convert.ToString(e.Value).IndexOf(".") > -1 Then
                                            formatBuf.Append(".").Append("0##########")
                                        End If
                                        ' Values that do not parse keep their raw text.
                                        e.Value = cellValue.ToString(formatBuf.ToString())
                                        e.FormattingApplied = True
                                    End If

                                End If
                            End If


                    End Select
                End If
            End If

            MyBase.OnCellFormatting(e)
        End Sub

        Protected Overrides Sub OnCellPainting(ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
            Dim isHandled As Boolean = False

            ' Every cell is painted here without the focus rectangle and marked handled.
            If Me._drawFocusLine = False Then
                e.Paint(e.ClipBounds, e.PaintParts And Not DataGridViewPaintParts.Focus)
                isHandled = True
            End If

            ' Row-header cells get a row number drawn over the standard header paint.
            If Me.DrawHeaderSeq <> DrawHeaderSeqList.None _
                AndAlso e.ColumnIndex < 0 AndAlso e.RowIndex >= 0 Then
                If Not isHandled Then
                    e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
                    isHandled = True
                End If

                ' The text area is the header shrunk by 7 pixels on each side and 2 pixels top and
                ' bottom.
                Dim bRect As Rectangle = e.CellBounds
                bRect.Inflate(-7, -2)
                Dim seqText As String = "( {0} )"
                ' The format falls back to "( {0} )" when the setting has no "{0}".
                If _drawHeaderSeqFormatString.IndexOf("{0}") >= 0 Then
                    seqText = _drawHeaderSeqFormatString
                End If
                ' Numbers are one-based. Example: row index 8 gives "( 0009 )" with RowNumber and
                ' "( 9 )" with RowNumberUnFormat.
                Select Case Me.DrawHeaderSeq
                    Case DrawHeaderSeqList.RowNumber
                        seqText = String.Format(seqText, _
                                    (e.RowIndex + 1).ToString().PadLeft(4, "0"c))
                    Case DrawHeaderSeqList.RowNumberUnFormat
                        seqText = String.Format(seqText, _
                                    (e.RowIndex + 1).ToString())
                End Select
                ' Drawn right-aligned and vertically centred in the header's font and colour.
                TextRenderer.DrawText(e.Graphics, seqText, e.CellStyle.Font, bRect, _
                          e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            End If

            ' Column headers are painted first so the must-input tint and search icon go on top.
            If e.RowIndex = -1 AndAlso e.ColumnIndex >= 0 Then

                If Not isHandled Then
                    e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
                    isHandled = True
                End If

                ' The tint follows IsMustSelect for combo columns and IsMustInput for text
                ' columns.
                Dim drawMustInput As Boolean = False
                Dim drawSearchIcon As Boolean = False
                ' The icon is drawn for ShowSearchIcon Show, or for Auto when ControlSearchMode is
                ' not None.
                If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumnExBase Then

                    Dim clmText As DataGridViewComboBoxColumnExBase = _
                    CType(Me.Columns(e.ColumnIndex), DataGridViewComboBoxColumnExBase)

                    If clmText.IsMustSelect Then
                        drawMustInput = True
                    End If

                    Select Case clmText.ShowSearchIcon
                        Case DataGridViewColumnShowSearchIcon.Show
                            drawSearchIcon = True
                        Case DataGridViewColumnShowSearchIcon.Auto
                            If clmText.ControlSearchMode <> ControlSearchModeList.None Then
                                drawSearchIcon = True
                            End If
                    End Select

                ElseIf TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then

                    Dim clmText As DataGridViewTextBoxColumnExBase = _
                    CType(Me.Columns(e.ColumnIndex), DataGridViewTextBoxColumnExBase)

                    If clmText.IsMustInput Then
                        drawMustInput = True
                    End If
                    Select Case clmText.ShowSearchIcon
                        Case DataGridViewColumnShowSearchIcon.Show
                            drawSearchIcon = True
                        Case DataGridViewColumnShowSearchIcon.Auto
                            If clmText.ControlSearchMode <> ControlSearchModeList.None Then
                                drawSearchIcon = True
                            End If
                    End Select
                End If

                ' The tint only appears when DrawMustInputHeader is set and the column is
                ' required.
                If Me._drawMustInputHeader Then
                    If drawMustInput Then
                        '必須入力の列ヘッダを指定色で描画する
                        Using fillBrush As New SolidBrush( _
                            Color.FromArgb(30, Me.DrawMustInputHeaderColor))
                            e.Graphics.FillRectangle(fillBrush, e.CellBounds)
                        End Using
                    End If
                End If

                ' The icon goes at the right edge of the header, at the same spot
                ' IsClickSearchIcon tests.
                If drawSearchIcon Then
                    Using img As Image = GetSearchIcon()
                        Dim iconPoint As Point = GetDrawSearchIconPoint(e.CellBounds)
                        ' A disabled grid or read-only column shows the icon greyed out.
                        If Me.Enabled AndAlso
                            Not Me.Columns(e.ColumnIndex).ReadOnly Then
                            e.Graphics.DrawImage(img, iconPoint)
                        Else
                            ControlPaint.DrawImageDisabled(e.Graphics, img, iconPoint.X, iconPoint.Y, Color.Silver)
                        End If
                    End Using
                End If

            End If
            ' Handled stops the default painting from drawing over what was done here.
            If isHandled Then
                e.Handled = True
            End If
            MyBase.OnCellPainting(e)
        End Sub

        Protected Overrides Sub OnDataSourceChanged(ByVal e As System.EventArgs)
            ' After the base call, linked columns are resynchronised and the cursor goes to the
            ' top editable cell.
            MyBase.OnDataSourceChanged(e)
            ExcuteCellLinkTextToComboRefresh()
            Me.SelectTopCell()
        End Sub

        Public Shadows Property DataSource() As Object
            Get
                Return MyBase.DataSource
            End Get
            Set(ByVal value As Object)
                ' Shadows replaces the base property only when the grid is used as
                ' DataGridViewExBase; code using a DataGridView reference sets the base property
                ' and skips this handler wiring.
                If Not MyBase.DataSource Is Nothing AndAlso
                    TypeOf MyBase.DataSource Is BindingSource Then
                    RemoveHandler CType(MyBase.DataSource, BindingSource).DataSourceChanged, AddressOf BindingSourceDataSourceChanged
                End If
                ' The handler moves from the old BindingSource to the new one so
                ' BindingSourceDataSourceChanged fires when the inner source changes.
                MyBase.DataSource = value
                If Not value Is Nothing AndAlso
                TypeOf MyBase.DataSource Is BindingSource Then
                    AddHandler CType(MyBase.DataSource, BindingSource).DataSourceChanged, AddressOf BindingSourceDataSourceChanged
                End If
            End Set
        End Property

        Protected Overrides Sub OnCellDoubleClick(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
            ' Only data cells raise UserRowSelect; header double-clicks are ignored.
            If e.ColumnIndex >= 0 AndAlso
                e.RowIndex >= 0 Then
                Me.RaiseUserRowSelectEvent(e.RowIndex)
            End If
            MyBase.OnCellDoubleClick(e)
        End Sub


        Private Sub DataGridViewExBase_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MyBase.ColumnHeaderMouseClick
            ' A left click on a column header runs the column search when the header belongs to
            ' the current cell's column, that cell is editable and visible, the column implements
            ' IControlSearch with a mode, MaxEditRows allows it, and the click hits the icon area.
            If e.Button <> MouseButtons.Left Then
                Exit Sub
            End If
            If Me.CurrentCell Is Nothing Then
                Exit Sub
            End If

            '検索アイコンサポート
            Dim activeCell As DataGridViewCell = Me.CurrentCell

            ' Only the header row (RowIndex below zero) is handled; the top-left corner is
            ' ignored.
            If e.RowIndex < 0 Then
                If e.ColumnIndex < 0 Then
                    Exit Sub
                End If
                '現在選択されているセルと異なる場合は制御を行わない
                If activeCell.ColumnIndex <> e.ColumnIndex Then
                    Exit Sub
                End If
                ' The current cell must be writable and visible.
                If Not activeCell.ReadOnly AndAlso
                    activeCell.Visible Then
                    '読み取り専用セルでないこと/非表示でないことを確認
                    If TypeOf Me.Columns(e.ColumnIndex) Is IControlSearch = False Then
                        Exit Sub
                    End If
                    'IControlSearchの実装を持つことを調査
                    Dim iSearch As IControlSearch = CType(Me.Columns(e.ColumnIndex), IControlSearch)
                    ' A search mode of None disables the header click.
                    If iSearch.ControlSearchMode <> ControlSearchModeList.None Then
                        'キーが設定されている場合
                        'MaxEditRows制御
                        If Me.MaxEditRows >= 1 AndAlso
                            Me.RowCount >= Me.MaxEditRows + 1 AndAlso
                            Me.CurrentCell.RowIndex >= Me.RowCount - 1 Then
                            '最大入力可能行数に達している場合
                            Exit Sub
                        End If
                        'クリック対象が検索アイコンの位置であることを調査
                        If Not IsClickSearchIcon(e) Then
                            ' The icon area is tested even when the icon is not drawn.
                            Exit Sub
                        End If
                        'IControlSearchの検索メソッド実行
                        iSearch.ControlSearchExcute()
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' 行ヘッダーのマウスクリック
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnRowHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            '行を選択したときに編集中の状態だとおかしくなります
            If Me.CurrentCell IsNot Nothing AndAlso Me.CurrentCell.IsInEditMode = True Then
                ' An open edit is committed before the row header selects the row.
                Me.EndEdit()
            End If
            MyBase.OnRowHeaderMouseClick(e)
        End Sub

        Protected Overrides Sub OnUserDeletingRow(ByVal e As DataGridViewRowCancelEventArgs)
            ' User deletion runs the same chain as RowRemoveAt: UserPreDeletingRow, then the
            ' confirmation, then the base call that raises UserDeletingRow.
            Dim removingE As New UserPreDeletingRowEventArgs(e.Row)
            RaiseEvent UserPreDeletingRow(Me, removingE)
            e.Cancel = removingE.Cancel

            ' The confirmation is only shown when the pre-delete event did not cancel.
            If Not e.Cancel Then
                e.Cancel = Not RowDeleteMsg()
            End If

            ' Handlers of UserDeletingRow see the combined Cancel and can still change it.
            MyBase.OnUserDeletingRow(e)

            '下記の内容は UserRowDeleted処理は最後に実行されない処理なため
            'ここで実行します
            If e.Cancel Then
                Exit Sub
            End If

            ' With two rows and the add row, the only data row is being deleted and the force flag
            ' stays off; otherwise OnCellEnter is suppressed until OnUserDeletedRow resets it.
            If Me.Rows.Count = 2 AndAlso Me.AllowUserToAddRows Then
                '追加行の為 何もしない
            Else

                Me._cellEnterForceNoEdit = True
            End If

        End Sub

        Protected Overrides Sub OnUserDeletedRow(ByVal e As DataGridViewRowEventArgs)
            ' The new current row is selected and the force flag is reset even if selection fails.
            Try
                If Me.CurrentRow IsNot Nothing AndAlso
                    Not Me.CurrentRow.IsNewRow Then
                    Me.CurrentRow.Selected = True
                End If
            Finally
                Me._cellEnterForceNoEdit = False
            End Try

            MyBase.OnUserDeletedRow(e)
        End Sub

        Private Function GetSearchIcon() As Image
            ' Callers wrap the image in Using and dispose of it after use.
            Return My.Resources.search16
        End Function
        ''' <summary>
        ''' Measures the icon so the position can be computed from its size.
        ''' </summary>
        Private Function GetDrawSearchIconPoint(ByVal rect As Rectangle) As Point
            Using img As Image = GetSearchIcon()
                Return GetDrawSearchIconPoint(img, rect)
            End Using
        End Function
        ''' <summary>
        ''' Right-aligned with a 2-pixel margin and vertically centred. Example: rect at X 0 width
        ''' 100 height 24 with a 16×16 image gives (82, 4).
        ''' </summary>
        Private Function GetDrawSearchIconPoint(ByVal img As Image, ByVal rect As Rectangle) As Point
            Dim result As Point

            'ここのスペース数などは仕様的に固定となります
            result = New Point() With { _
                    .X = rect.X + rect.Width - img.Width - 2, _
                    .Y = rect.Y + ((rect.Height - img.Height) \ 2)}

            Return result
        End Function

        ''' <summary>
        ''' Tests the click against the icon position computed for a header rectangle at (0, 0),
        ''' which matches mouse coordinates given relative to the header cell.
        ''' </summary>
        Private Function IsClickSearchIcon(ByVal e As DataGridViewCellMouseEventArgs) As Boolean
            ' The header rectangle uses the column width and the header height, the same inputs
            ' OnCellPainting uses.
            Dim rect As New Rectangle(0, 0, Me.Columns(e.ColumnIndex).Width, Me.ColumnHeadersHeight)
            Dim imgRect As New Rectangle

            Dim iconPoint As Point = GetDrawSearchIconPoint(rect)
            Using img As Image = GetSearchIcon()
                imgRect = New Rectangle(iconPoint.X, iconPoint.Y, img.Width, img.Height)
            End Using

            ' Bounds are inclusive; in the example above, X from 82 to 98 counts as a hit.
            If imgRect.X <= e.X AndAlso
                e.X <= imgRect.X + imgRect.Width AndAlso
                imgRect.Y <= e.Y AndAlso
                e.Y <= imgRect.Y + imgRect.Height Then
                'X・Y座標が範囲内にある
                Return True
            End If
            Return False

        End Function
        Private Sub EditingControlKeyDownForTextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            ' KeyPress only carries a character, so the key code is kept here for
            ' IsMustControlSearch.
            Me._editTextKeyDownChar = e.KeyCode
        End Sub

        Private Sub EditingControlKeyPressForTextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


            ' Only extended text columns have the character rules below.
            If TypeOf Me.Columns(Me.CurrentCell.ColumnIndex) Is DataGridViewTextBoxColumnExBase = False Then
                Exit Sub
            End If
            Dim currentColumn As DataGridViewTextBoxColumnExBase = _
                CType(Me.Columns(Me.CurrentCell.ColumnIndex), DataGridViewTextBoxColumnExBase)

            Dim myTextBox As TextBox = CType(sender, TextBox)

            '検索アイコンサポート
            If TypeOf currentColumn Is IControlSearch = True Then
                ' When the keys match the form's search key, the edit is committed, the search
                ' runs and the character is swallowed.
                Dim currentSearch As IControlSearch = CType(currentColumn, IControlSearch)
                If IsMustControlSearch(currentSearch, Me._editTextKeyDownChar) Then
                    Me.EndEdit()
                    currentSearch.ControlSearchExcute()
                    e.Handled = True
                    Exit Sub
                End If
            End If

            '文字型での文字長さを制限
            If SharedControl.MaxLengthSJisKeyPress( _
                myTextBox.Text, currentColumn.MaxInputLength, myTextBox.SelectedText, e, _
                currentColumn.IsMaxLengthSJis) Then
                ' When MaxLengthSJisKeyPress returns True, the remaining checks are skipped.
                Exit Sub
            End If

            'ここでは末尾の文字もエラーチェック対象
            If ErrorCheckKeyPressForTextBox(e, currentColumn) Then
                ' A character rejected by the column's check type is swallowed.
                e.Handled = True
                Exit Sub
            End If

            ' After the character is accepted, a column with IsMaxLengthAutoMove may jump to the
            ' next cell.
            MaxLengthAutoMove(currentColumn, myTextBox, e)
        End Sub


        ''' <summary>
        ''' 文字数上限到達後で文字を入力した場合に制御を行います。
        ''' </summary>
        ''' <param name="col"></param>
        ''' <param name="txt"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub MaxLengthAutoMove(ByVal col As DataGridViewTextBoxColumnExBase, ByVal txt As TextBox, ByVal e As KeyPressEventArgs)
            ' Control keys such as Backspace never trigger the jump.
            If SharedControl.IsKeyPressSystemKey(e) Then
                Exit Sub
            End If

            ' Only columns with IsMaxLengthAutoMove move automatically.
            If Not col.IsMaxLengthAutoMove Then
                Exit Sub
            End If
            ' Projected length = current bytes + new char bytes − selected bytes. Example:
            ' MaxInputLength 5, text "abcd", no selection, typing "e" gives 4 + 1 − 0 = 5, so the
            ' character is inserted here and the cursor moves on.
            If SharedString.GetByteCount(txt.Text) + _
                SharedString.GetByteCount(e.KeyChar) - SharedString.GetByteCount(txt.SelectedText) <> _
                col.MaxInputLength Then
                '入力後の文字長さが上限と一致しない場合に処理抜け
                Exit Sub
            End If

            '入力した文字で上限の文字数に達する
            e.Handled = True

            ' The character is inserted here because e.Handled stops the text box from adding it.
            If txt.SelectedText.Length = 0 Then
                txt.Text = txt.Text.Insert(txt.SelectionStart, e.KeyChar)
            Else
                ' With a selection, the text is rebuilt as prefix + new character + suffix,
                ' replacing the selected part.
                Dim strBuf As New System.Text.StringBuilder
                If txt.SelectionStart > 0 Then
                    strBuf.Append(txt.Text.Substring(0, txt.SelectionStart))
                End If
                strBuf.Append(e.KeyChar)
                If txt.SelectionStart + txt.SelectionLength < txt.TextLength Then
                    strBuf.Append(txt.Text.Substring(txt.SelectionStart + txt.SelectionLength))
                End If
                txt.Text = strBuf.ToString()
            End If


            ' A commit that fails is ignored and the checks below still run.
            Try
                Me.EndEdit()
            Catch ex2 As InvalidOperationException
            End Try

            ' With AllCheck an invalid value keeps the cursor on the cell.
            If Me._runErrorCheck = ControlErrorCheckMode.AllCheck Then
                If Not Me.ErrorCheckCell( _
                    Me.CurrentCellAddress.X, Me.CurrentCellAddress.Y, Me.CurrentCell.Value, True) Then
                    Exit Sub
                End If
            End If

            ' Movement follows the CellMove mode like an Enter key.
            Me.SelectNextCell()
        End Sub

        Private Sub EditingControlTextChangedForTextBox(ByVal sender As Object, ByVal e As System.EventArgs)

            ' Pasted text raises no KeyPress, so length and character conversion are enforced
            ' again here.
            If TypeOf Me.Columns(Me.CurrentCell.ColumnIndex) Is DataGridViewTextBoxColumnExBase = False Then
                Exit Sub
            End If
            Dim currentColumn As DataGridViewTextBoxColumnExBase = _
                CType(Me.Columns(Me.CurrentCell.ColumnIndex), DataGridViewTextBoxColumnExBase)

            Dim myTextBox As TextBox = CType(sender, TextBox)

            '文字型での文字長さを制限
            MaxLengthTextChangedForTextBox(currentColumn, myTextBox)
            ' Width and case conversion run after the length cut.
            AutoCastTextChangedForTextBox(currentColumn, myTextBox)
        End Sub

        ''' <summary>
        ''' Returns True to reject the character; only single characters are checked here, and the
        ''' whole value is checked on commit.
        ''' </summary>
        Private Function ErrorCheckKeyPressForTextBox( _
                ByVal e As System.Windows.Forms.KeyPressEventArgs, _
                ByVal col As DataGridViewTextBoxColumnExBase) As Boolean


            'エラーチェック
            If col.ErrorCheckType = DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.None Then
                ' Columns without a check type accept everything.
                Return False
            End If

            If SharedControl.IsKeyPressSystemKey(e) Then
                Return False
            End If

            ' Number and the date types allow only what SharedCheck.IsNumeric accepts.
            Dim oneChar As Char = e.KeyChar
            Select Case col.ErrorCheckType
                ' Number accepts only what SharedCheck.IsNumeric allows for a single character.
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Number
                    If SharedCheck.IsNumeric(oneChar.ToString()) = False Then
                        Return True
                    End If
                ' Numeric accepts digits, '-' when IsNumericMinus is set and '.' when
                ' MaxNumericSyosu is above zero; their positions are checked on commit.
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric

                    ' A single-character regex ^[0-9]$ tests for an ASCII digit.
                    If System.Text.RegularExpressions.Regex.IsMatch(oneChar.ToString, _
                        "^[0-9]$") = False Then
                        If col.IsNumericMinus AndAlso _
                            oneChar.ToString = "-" Then
                            'マイナスを扱う＆マイナス記号の場合は入力を許可する
                        ElseIf col.MaxNumericSyosu > 0 AndAlso _
                            oneChar.ToString = "." Then
                            '小数点を扱う＆小数点を入力する
                        Else
                            Return True
                        End If
                    End If

                ' With IsAutoCast a wide character is narrowed first, e.g. full-width "Ａ" becomes
                ' "A", and the narrowed form is checked.
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.NarrowChar
                    Dim coverNarrowChar As String = oneChar.ToString()
                    ' StrConv Narrow is the VB width conversion.
                    If col.IsAutoCast Then
                        coverNarrowChar = StrConv(oneChar.ToString(), VbStrConv.Narrow)
                    End If
                    If SharedCheck.IsNarrowChar(coverNarrowChar) = False Then
                        Return True
                    Else
                        ' KeyChar is replaced only when narrowing gives one character; a voiced
                        ' katakana narrows to two, so it is left as typed.
                        If oneChar.ToString() <> coverNarrowChar AndAlso coverNarrowChar.Length = 1 Then
                            e.KeyChar = Char.Parse(coverNarrowChar)
                        End If
                    End If
                ' Same as NarrowChar, with a lower-case conversion after narrowing, so full-width
                ' "Ａ" becomes "a".
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.LowerNarrowChar
                    Dim coverLowerNarrowChar As String = oneChar.ToString()
                    If col.IsAutoCast Then
                        coverLowerNarrowChar = StrConv(StrConv(oneChar.ToString, VbStrConv.Narrow), VbStrConv.Lowercase)
                    End If
                    If SharedCheck.IsNarrowChar(coverLowerNarrowChar) = False Or _
                        SharedCheck.IsLowerChar(coverLowerNarrowChar) = False Then
                        Return True
                    Else
                        If oneChar.ToString() <> coverLowerNarrowChar AndAlso coverLowerNarrowChar.Length = 1 Then
                            e.KeyChar = Char.Parse(coverLowerNarrowChar)
                        End If
                    End If
                ' Same as NarrowChar, with an upper-case conversion after narrowing.
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.UpperNarrowChar
                    Dim coverUpperNarrowChar As String = oneChar.ToString()
                    If col.IsAutoCast Then
                        coverUpperNarrowChar = StrConv(StrConv(oneChar.ToString, VbStrConv.Narrow), VbStrConv.Uppercase)
                    End If
                    If SharedCheck.IsNarrowChar(coverUpperNarrowChar) = False Or _
                        SharedCheck.IsUpperChar(coverUpperNarrowChar) = False Then
                        Return True
                    Else
                        If oneChar.ToString() <> coverUpperNarrowChar AndAlso coverUpperNarrowChar.Length = 1 Then
                            e.KeyChar = Char.Parse(coverUpperNarrowChar)
                        End If
                    End If
                ' Date columns accept only what SharedCheck.IsNumeric allows; slashes are added by
                ' formatting on commit.
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYYYMMDD, _
                    DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYYYMM, _
                    DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYMMDD, _
                    DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateMMDD
                    If SharedCheck.IsNumeric(oneChar.ToString()) = False Then
                        Return True
                    End If
            End Select

            Return False
        End Function

        ''' <summary>
        ''' Cuts the text to MaxInputLength bytes when IsMaxLengthSJis is set and puts the caret
        ''' back.
        ''' </summary>
        Private Function MaxLengthTextChangedForTextBox( _
            ByVal col As DataGridViewTextBoxColumnExBase, _
            ByVal src As TextBox) As Boolean

            ' Only byte-limited columns are cut here.
            If Not col.IsMaxLengthSJis Then
                Return False
            End If
            Dim srcValue As String = src.Text

            ' Example: MaxInputLength 4 with text whose byte count is 6 is cut by
            ' SharedString.ByteSubString to fit 4 bytes.
            If SharedString.GetByteCount(srcValue) > col.MaxInputLength Then
                Dim currentStartIndex As Integer = src.SelectionStart

                '最大文字列数でカット
                src.Text = SharedString.ByteSubString(src.Text, col.MaxInputLength)

                ' The caret keeps its position when it is still within the limit; otherwise it
                ' goes to MaxInputLength.
                If 0 <= currentStartIndex And currentStartIndex <= col.MaxInputLength Then
                    src.SelectionStart = currentStartIndex
                Else
                    src.SelectionStart = col.MaxInputLength
                End If
                Return True
            End If
            Return False
        End Function

        Private Sub AutoCastTextChangedForTextBox( _
        ByVal col As DataGridViewTextBoxColumnExBase, _
        ByVal src As TextBox)

            ' Only IsAutoCast columns convert text; Number and Numeric never change.
            If Not col.IsAutoCast Then
                Exit Sub
            End If
            Dim srcValue As String = src.Text
            ' Each check type picks its conversion: narrow, narrow+lower or narrow+upper.
            Select Case col.ErrorCheckType
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Number
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric

                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.NarrowChar
                    srcValue = StrConv(srcValue, VbStrConv.Narrow)
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.LowerNarrowChar
                    srcValue = StrConv(StrConv(srcValue, VbStrConv.Narrow), VbStrConv.Lowercase)
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.UpperNarrowChar
                    srcValue = StrConv(StrConv(srcValue, VbStrConv.Narrow), VbStrConv.Uppercase)
            End Select

            ' Setting Text raises TextChanged again; this equality test ends that second call
            ' without another change.
            If src.Text = srcValue Then
                Exit Sub
            End If

            Dim currentStartIndex As Integer = src.SelectionStart
            src.Text = srcValue

            ' Same caret rule as the length cut.
            If 0 <= currentStartIndex And currentStartIndex <= col.MaxInputLength Then
                src.SelectionStart = currentStartIndex
            Else
                src.SelectionStart = col.MaxInputLength
            End If
        End Sub
        ''' <summary>
        ''' Kept for IsMustControlSearch, as for text editors.
        ''' </summary>
        Private Sub EditingControlKeyDownForComboBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Me._editComboKeyDownChar = e.KeyCode
        End Sub

        Private Sub EditingControlKeyPressForComboBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            '検索アイコンサポート
            If TypeOf Me.Columns(Me.CurrentCellAddress.X) Is IControlSearch = True Then
                ' Combo editors check for the search key the same way as text editors.
                Dim currentSearch As IControlSearch = _
                    CType(Me.Columns(Me.CurrentCellAddress.X), IControlSearch)
                If IsMustControlSearch(currentSearch, Me._editComboKeyDownChar) Then
                    Me.EndEdit()
                    currentSearch.ControlSearchExcute()
                    e.Handled = True
                End If
            End If

            ' Asc(Chr(13)) is 13, equal to Keys.Enter, so Enter in a combo runs the dialog-key
            ' path to validate and move.
            If Me.IsMustEnterKeyProcess(Asc(e.KeyChar)) Then
                'コンボボックスでの決定キー押下『Enterキー』
                Me.ProcessDialogKey(Keys.Enter)
            End If

        End Sub

        ''' <summary>
        ''' Selects the list item whose text matches the typed text exactly, keeping the caret where
        ''' it was.
        ''' </summary>
        Private Sub EditingControlTextChangedForComboBox(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim myCombo As ComboBox = CType(sender, ComboBox)

            'DropDownList形式の場合は無視
            If myCombo.DropDownStyle = ComboBoxStyle.DropDownList Then
                Exit Sub
            End If

            ' FindStringExact ignores case.
            Dim findIndex As Integer = _
                myCombo.FindStringExact(myCombo.Text)

            'Text文字列と一致するアイテムが見つからない
            If findIndex = -1 Then
                Exit Sub
            End If

            '既に一致するインデックス
            If myCombo.SelectedIndex = findIndex Then
                Exit Sub
            End If

            '現在のカーソル位置を記録
            Dim beforIndex As Integer = myCombo.SelectionStart

            '一致するアイテムのインデックスを設定
            myCombo.SelectedIndex = findIndex
            'SelectedIndex操作はSelectionStartを先頭に移動させる
            myCombo.SelectionStart = beforIndex
        End Sub

        ''' <summary>
        ''' Draws the four multi-column settings side by side for each list item.
        ''' </summary>
        Private Sub EditingControlDrawItemForComboBox(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
            Dim currentCol As DataGridViewComboBoxColumnExBase = _
                CType(Me.Columns(Me.CurrentCellAddress.X), DataGridViewComboBoxColumnExBase)

            Dim myCombo As ComboBox = CType(sender, ComboBox)

            ' Single-column combos keep their normal drawing.
            If Not currentCol.IsMultiColumn Then
                Exit Sub
            End If

            '各種サイズと座標を取得
            Dim testAccessorys As List(Of ComboMultiColumnSetting) = GetMultiColumnSettingList(currentCol)
            ' The background is always drawn; index -1 (no item) stops there.
            e.DrawBackground()
            ' No item to draw.
            If e.Index = -1 Then
                Exit Sub
            End If

            '境界線を表すPenオブジェクトを作成
            Dim p As New Pen(Color.Gray)
            p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

            Dim iRect As Rectangle = e.Bounds

            Dim comboWidth As Integer = 0
            For ib2 As Integer = 0 To testAccessorys.Count - 1
                comboWidth += testAccessorys(ib2).DisplayWidth
            Next

            '描画する文字に合わせてブラシを作成(その他項目と同色)
            Dim brs As New SolidBrush(e.ForeColor)

            ' Each setting draws one property of the item at its own X. Example: widths 100 and 80
            ' give text at X and X+100, with a dotted divider at X+97.
            Dim startX As Integer = iRect.X
            For ib2 As Integer = 0 To testAccessorys.Count - 1
                Dim tagMulti As ComboMultiColumnSetting = testAccessorys(ib2)
                ' A blank DisplayMember ends the row of columns.
                If tagMulti.DisplayMember.Length = 0 Then
                    Exit For
                End If
                ' DisplayMember must name a public property of the item type, and the property
                ' value must convert to String.
                Dim info As PropertyInfo = _
                    myCombo.Items(e.Index).GetType().GetProperty(tagMulti.DisplayMember)
                Dim targetValue As String = CType(info.GetValue( _
                               myCombo.Items(e.Index), _
                               Nothing), String)
                e.Graphics.DrawString( _
                        targetValue, _
                        e.Font, _
                        brs, startX, iRect.Y)

                ' The next text starts DisplayWidth pixels further right.
                startX += tagMulti.DisplayWidth

                '分割線を描画
                If ib2 < testAccessorys.Count - 1 AndAlso
                    testAccessorys(ib2 + 1).DisplayMember.Length > 0 Then
                    ' The divider is drawn only when another populated setting follows.
                    e.Graphics.DrawLine( _
                        p, startX - 3, iRect.Y, startX - 3, iRect.Y + iRect.Height)
                End If
            Next

            ' Pen and brush are disposed after drawing.
            e.DrawFocusRectangle()
            'Pen・Brushの後処理
            brs.Dispose()
            p.Dispose()

        End Sub

        ''' <summary>
        ''' Always four settings, in order 1 to 4.
        ''' </summary>
        Private Function GetMultiColumnSettingList(ByVal cmd As DataGridViewComboBoxColumnExBase) As List(Of ComboMultiColumnSetting)
            Dim result As New List(Of ComboMultiColumnSetting)
            result.Add(cmd.MultiColumnSetting1)
            result.Add(cmd.MultiColumnSetting2)
            result.Add(cmd.MultiColumnSetting3)
            result.Add(cmd.MultiColumnSetting4)
            Return result
        End Function

        ''' <summary>
        ''' 自身のエラーチェックを行います(Started)
        ''' </summary>
        ''' <remarks></remarks>
        Private Function MyErrorCheckGridBegin() As Boolean
            ' With IsMustLineInput, zero rows or only the add row is a grid-level error.
            If Me.IsMustLineInput Then
                '必須入力
                If Me.RowCount <= 0 Then
                    'マイパターン

                    SetGridErrorItem(MyForm.MyErrMessage.ErrMsgMustLineInput)
                    Return False
                End If
                ' Only the add row is present, so no real input exists.
                If Me.RowCount = 1 AndAlso
                    Me.Rows(Me.RowCount - 1).IsNewRow Then
                    '追加行のみの場合は入力なしエラーとする
                    SetGridErrorItem(MyForm.MyErrMessage.ErrMsgMustLineInput)
                    Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' 自身のエラーチェックを行います(Ended)
        ''' </summary>
        ''' <remarks></remarks>
        Private Function MyErrorCheckGridEnd() As Boolean

            ' Both checks always run so all grid-level messages are collected in one pass.
            Dim result As Boolean = True

            'グリッド全体での重複チェック
            If Not MyDupeCheck() Then
                result = False
            End If

            ' Required checkbox columns are checked even when duplicates were found.
            If Not MyMustCheckForCheckBox() Then
                result = False
            End If

            Return result

        End Function


        ''' <summary>
        ''' 自身のエラーチェックを行います(Cell)
        ''' </summary>
        ''' <remarks></remarks>
        Private Function MyErrorCheckCell( _
            ByVal col As Integer, ByVal row As Integer, _
            ByVal editValue As Object, ByVal isUserInput As Boolean) As Boolean
            ' Extended text and combo columns have built-in checks; any other column passes.
            If TypeOf Me.Columns(col) Is DataGridViewTextBoxColumnExBase Then

                Return MyErrorCheckForTextBox(col, row, isUserInput)

            ElseIf TypeOf Me.Columns(col) Is DataGridViewComboBoxColumnExBase Then

                Return MyErrorCheckForComboBox(col, row, editValue, isUserInput)

            Else

                Return True

            End If
        End Function

        ''' <summary>
        ''' Checks in order: required, minimum length, check type, range, uniqueness on user input,
        ''' then the link to a combo; the first failure stores one message and returns.
        ''' </summary>
        Private Function MyErrorCheckForTextBox(ByVal col As Integer, ByVal row As Integer, ByVal isUserInput As Boolean) As Boolean
            Dim clmText As DataGridViewTextBoxColumnExBase = _
                CType(Me.Columns(col), DataGridViewTextBoxColumnExBase)

            ' Nothing is treated as "".
            Dim editValue As String
            If Me.Item(col, row).Value Is Nothing Then
                editValue = ""
            Else
                editValue = Me.Item(col, row).Value.ToString()
            End If

            '必須入力
            If clmText.IsMustInput AndAlso _
                editValue.Length = 0 Then
                SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgMustInput)
                Return False
            End If

            ' An empty value that is not required passes every later check.
            If editValue.Length = 0 Then Return True

            ' The minimum is compared with the character count; with IsMaxLengthSJis the message
            ' units are marked " Byte". Example: MinInputLength 4 equal to MaxInputLength with
            ' "12" uses ErrMsgLengthRangeS with $param1$ = "4".
            Dim countLen As Integer
            'MinInputLength
            If editValue.Length < clmText.MinInputLength Then
                Dim errorParam As String = ""
                countLen = editValue.Length
                If clmText.IsMaxLengthSJis Then
                    countLen = SharedString.GetByteCount(editValue)
                    errorParam = " Byte"
                End If
                Dim errMessage As String
                ' Equal minimum and maximum use the single-value message; otherwise both limits
                ' are inserted.
                If clmText.MaxInputLength = clmText.MinInputLength Then
                    errMessage = MyForm.MyErrMessage.ErrMsgLengthRangeS
                    errMessage = errMessage.ToString().Replace("$param1$", clmText.MinInputLength.ToString() & errorParam)
                Else
                    errMessage = MyForm.MyErrMessage.ErrMsgLengthRangeW
                    errMessage = errMessage.ToString().Replace("$param1$", clmText.MinInputLength.ToString() & errorParam)
                    errMessage = errMessage.ToString().Replace("$param2$", clmText.MaxInputLength.ToString() & errorParam)
                End If
                SetCellErrorItem(Me.Item(col, row), errMessage)
                Return False
            End If


            ' Each check type has its own test and message.
            Select Case clmText.ErrorCheckType
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Number
                    '数字
                    If SharedCheck.IsNumber(editValue) = False Then
                        'マイパターン
                        SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgNumberOnly)
                        Return False
                    End If

                ' IsNumeric checks sign, integer digits (MaxNumericSeisu) and decimals
                ' (MaxNumericSyosu); the message reports all three.
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric
                    '数値(整数部・小数部の桁数)
                    If SharedCheck.IsNumeric(editValue, _
                       clmText.IsNumericMinus, _
                       clmText.MaxNumericSeisu, _
                       clmText.MaxNumericSyosu) = False Then
                        Dim errMessage As String
                        errMessage = MyForm.MyErrMessage.ErrMsgNumericOnly
                        errMessage = errMessage.Replace("$param1$", clmText.MaxNumericSeisu.ToString())
                        errMessage = errMessage.Replace("$param2$", clmText.MaxNumericSyosu.ToString())
                        If clmText.IsNumericMinus Then
                            errMessage = errMessage.Replace("$param3$", "入力可能")
                        Else
                            errMessage = errMessage.Replace("$param3$", "入力不可")
                        End If
                        SetCellErrorItem(Me.Item(col, row), errMessage)
                        Return False
                    End If
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.NarrowChar
                    '半角英数記号
                    If SharedCheck.IsNarrowChar(editValue) = False Then
                        'マイパターン
                        SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgNarrowCharOnly)
                        Return False
                    End If
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.LowerNarrowChar
                    '半角小文字英数記号
                    If SharedCheck.IsNarrowChar(editValue) = False Or _
                        SharedCheck.IsLowerChar(editValue) = False Then
                        'マイパターン
                        SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgLowerNarrowCharOnly)
                        Return False
                    End If
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.UpperNarrowChar
                    '半角大文字英数記号
                    If SharedCheck.IsNarrowChar(editValue) = False Or _
                        SharedCheck.IsUpperChar(editValue) = False Then
                        'マイパターン
                        SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgUpperNarrowCharOnly)
                        Return False
                    End If
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYYYMMDD
                    '日付

                    editValue = editValue.Replace("/", "")
                    ' Slashes are removed before the check, so slashed and plain forms are both
                    ' accepted, and editValue keeps the slash-free form for the range check.
                    If SharedCheck.IsLongDateUf(editValue) = False Then
                        'マイパターン
                        SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgNoDateYYYYMMDD)
                        Return False
                    End If
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYYYMM
                    '日付
                    editValue = editValue.Replace("/", "")
                    If SharedCheck.IsShortDateUf(editValue.Replace("/", "")) = False Then
                        'マイパターン
                        SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgNoDateYYYYMM)
                        Return False
                    End If
                ' The slash-free value must be two digits, a month 01–12, and a day 01–31; the
                ' pattern does not tie the day to the month.
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYMMDD
                    '日付
                    editValue = editValue.Replace("/", "")
                    ' Later range checks compare this slash-free digit string.
                    If System.Text.RegularExpressions.Regex.IsMatch(editValue.Replace("/", ""), _
                        "^[0-9][0-9](0[1-9]|10|11|12)(31|[123]0|[012][1-9])$") = False Then
                        'マイパターン
                        '閏年などの処理には対応していません
                        SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgNoDateYYMMDD)
                        Return False
                    End If

                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateMMDD
                    '日付
                    editValue = editValue.Replace("/", "")
                    If SharedCheck.IsMonthDateUf(editValue.Replace("/", "")) = False Then
                        'マイパターン
                        SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgNoDateMMDD)
                        Return False
                    End If
            End Select

            'レンジチェック
            If RangeErrorCheck(clmText, editValue) = False Then
                ' upParam and downParam describe whether each bound is inclusive for the message.
                ' Example: min "1", max "10", OverToUnder fills $param1$ "1", $param2$ "以上",
                ' $param3$ "10", $param4$ "以下".
                Dim upParam As String = ""
                Dim downParam As String = ""
                ' The range type chooses the inclusive or exclusive wording for each end.
                Select Case clmText.RangeCheckType
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder
                        upParam = "以上"
                        downParam = "以下"
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                        upParam = "以上"
                        downParam = "未満"
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                        upParam = "より上"
                        downParam = "以下"
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                        upParam = "より上"
                        downParam = "未満"
                End Select

                ' With both limits the two-sided message is used; with one, the one-sided message
                ' gets that limit and its wording.
                Dim errMsg As String = ""
                If clmText.RangeMinValue.Length <> 0 AndAlso _
                    clmText.RangeMaxValue.Length <> 0 Then
                    errMsg = MyForm.MyErrMessage.ErrMsgRangeW
                    errMsg = errMsg.Replace("$param1$", clmText.RangeMinValue)
                    errMsg = errMsg.Replace("$param2$", upParam)
                    errMsg = errMsg.Replace("$param3$", clmText.RangeMaxValue)
                    errMsg = errMsg.Replace("$param4$", downParam)
                ElseIf clmText.RangeMinValue.Length <> 0 AndAlso _
                    clmText.RangeMaxValue.Length = 0 Then
                    errMsg = MyForm.MyErrMessage.ErrMsgRangeS
                    errMsg = errMsg.Replace("$param1$", clmText.RangeMinValue)
                    errMsg = errMsg.Replace("$param2$", upParam)
                ElseIf clmText.RangeMinValue.Length = 0 AndAlso _
                    clmText.RangeMaxValue.Length <> 0 Then
                    errMsg = MyForm.MyErrMessage.ErrMsgRangeS
                    errMsg = errMsg.Replace("$param1$", clmText.RangeMaxValue)
                    errMsg = errMsg.Replace("$param2$", downParam)
                End If

                SetCellErrorItem(Me.Item(col, row), errMsg)
                Return False
            End If

            'Grid内の重複チェック
            If clmText.IsUniqueInput Then
                ' Uniqueness is only checked for user input, comparing the text with every other
                ' visible non-add row in the column; ErrorCheckAll passes False, so this test does
                ' not run there.
                If isUserInput Then
                    '自動操作の場合は動作させない
                    '（ユーザーが新たに入力された値をチェック対象にしている為）
                    For rIndex As Integer = 0 To Me.Rows.Count - 1
                        ' The row being checked is skipped.
                        Dim checkRow As DataGridViewRow = Me.Rows(rIndex)
                        If rIndex = row Then
                            'カレント行は無視
                            Continue For
                        End If
                        'マイパターン
                        If checkRow.IsNewRow Then
                            '追加行 チェックしない
                            Continue For
                        End If
                        If checkRow.Visible = False Then
                            '非表示 チェックしない
                            Continue For
                        End If
                        ' ItemStr gives "" for empty cells, so two empty cells never reach this
                        ' point because empty values already returned.
                        Dim targetValue As String = Me.ItemStr(col, rIndex)
                        If editValue = targetValue Then
                            SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgColumnDupe)
                            Return False
                        End If
                    Next
                End If
            End If

            ' A linked combo that does not accept the text produces the unmatched-data message.
            If Not ExcuteCellLinkTextToCombo(col, row) Then
                'テキストボックスの連携コンボのデータに値が存在しない
                SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgUnMatchDatabase)
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' レンジのエラーチェックを行います
        ''' </summary>
        ''' <param name="dvc"></param>
        ''' <param name="src"></param>
        ''' <returns>
        ''' 条件内の場合に True
        ''' </returns>
        ''' <remarks></remarks>
        Private Function RangeErrorCheck(ByVal dvc As DataGridViewTextBoxColumnExBase, ByVal src As String) As Boolean

            ' No limits: everything passes.
            If dvc.RangeMinValue.Length = 0 AndAlso dvc.RangeMaxValue.Length = 0 Then
                Return True
            End If

            '---
            If dvc.ErrorCheckType = DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric Then
                ' Numeric columns compare as Decimal; an empty limit is not applied. Min and max
                ' must parse, and the value has already passed the Numeric check.
                Dim minValue As Decimal = 0D
                Dim maxValue As Decimal = 0D
                If dvc.RangeMinValue.Length <> 0 Then
                    minValue = Decimal.Parse(dvc.RangeMinValue)
                End If
                If dvc.RangeMaxValue.Length <> 0 Then
                    maxValue = Decimal.Parse(dvc.RangeMaxValue)
                End If
                ' Example with min 1 and max 10: a value of 10 passes OverToUnder (min ≤ v ≤ max)
                ' but fails OverToDown (min ≤ v < max); UpToUnder is min < v ≤ max and UpToDown
                ' min < v < max.
                Dim srcValue As Decimal = Decimal.Parse(src.ToString())
                'MinMaxとも設定されている場合
                If dvc.RangeMinValue.Length <> 0 And dvc.RangeMaxValue.Length <> 0 Then
                    ' Both limits set: the range type picks inclusive or exclusive at each end.
                    Select Case dvc.RangeCheckType
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder
                            If (minValue <= srcValue And srcValue <= maxValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                            If (minValue <= srcValue And srcValue < maxValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                            If (minValue < srcValue And srcValue <= maxValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                            If (minValue < srcValue And srcValue < maxValue) = False Then
                                Return False
                            End If
                    End Select
                ElseIf dvc.RangeMinValue.Length <> 0 AndAlso dvc.RangeMaxValue.Length = 0 Then
                    ' Only a minimum: Over* types include it, Up* types exclude it.
                    Select Case dvc.RangeCheckType
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                            '指定数より小さい場合はエラー
                            If (minValue <= srcValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                            If (minValue < srcValue) = False Then
                                Return False
                            End If
                    End Select
                ElseIf dvc.RangeMinValue.Length = 0 AndAlso dvc.RangeMaxValue.Length <> 0 Then
                    ' Only a maximum: *Under types include it, *Down types exclude it.
                    Select Case dvc.RangeCheckType
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                            '指定数より大きい場合はエラー
                            If (srcValue <= maxValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                            '指定数以上の場合はエラー
                            If (srcValue < maxValue) = False Then
                                Return False
                            End If
                    End Select
                End If
            Else
                ' Other columns compare the text as strings with VB's default binary ordering.
                ' Example: min "1", max "5", value "10" passes, since "10" sorts between them.
                Dim minValue As String = dvc.RangeMinValue
                Dim maxValue As String = dvc.RangeMaxValue
                ' Date columns reach here with their slash-free digits.
                Dim srcValue As String = src.ToString()
                'MinMaxとも設定されている場合
                If dvc.RangeMinValue.Length <> 0 And dvc.RangeMaxValue.Length <> 0 Then
                    ' Same limit rules as the numeric branch, applied to string ordering.
                    Select Case dvc.RangeCheckType
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder
                            If (minValue <= srcValue And srcValue <= maxValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                            If (minValue <= srcValue And srcValue < maxValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                            If (minValue < srcValue And srcValue <= maxValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                            If (minValue < srcValue And srcValue < maxValue) = False Then
                                Return False
                            End If
                    End Select
                ElseIf dvc.RangeMinValue.Length <> 0 AndAlso dvc.RangeMaxValue.Length = 0 Then
                    ' Only a minimum, string ordering.
                    Select Case dvc.RangeCheckType
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                            If (minValue <= srcValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                            If (minValue < srcValue) = False Then
                                Return False
                            End If
                    End Select
                ElseIf dvc.RangeMinValue.Length = 0 AndAlso dvc.RangeMaxValue.Length <> 0 Then
                    ' Only a maximum, string ordering.
                    Select Case dvc.RangeCheckType
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                            If (srcValue <= maxValue) = False Then
                                Return False
                            End If
                        Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                            If (srcValue < maxValue) = False Then
                                Return False
                            End If
                    End Select
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' An editable combo must have committed the same value that was typed or checked; a
        ''' mismatch means the list did not accept the text. Then a required combo must not be
        ''' empty.
        ''' </summary>
        Private Function MyErrorCheckForComboBox(ByVal col As Integer, ByVal row As Integer, ByVal editValue As Object, ByVal isUserInput As Boolean) As Boolean
            Dim clmCombo As DataGridViewComboBoxColumnExBase = _
                            CType(Me.Columns(col), DataGridViewComboBoxColumnExBase)

            ' The committed value is compared with editValue, which ProcessDialogKey gives as the
            ' typed text. Example: typing "abc" that matches no item leaves the cell Nothing while
            ' editValue is "abc", so the unmatched-list error is stored.
            Dim currentValue As Object = Me.Item(col, row).Value

            'DropDownList以外の場合
            If clmCombo.DropDownStyle <> ComboBoxStyle.DropDownList Then
                'マイパターン
                'DataSourceに存在するＫＥＹと合致しない場合はエラーになります

                If (currentValue Is Nothing AndAlso editValue IsNot Nothing) OrElse (currentValue IsNot Nothing AndAlso editValue Is Nothing) OrElse _
                    ((currentValue Is Nothing = False AndAlso editValue Is Nothing = False) AndAlso currentValue.Equals(editValue) = False) Then
                    ' From ErrorCheckAll editValue is the cell value itself, so this cannot fire
                    ' there.
                    SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgUnMatchComboList)
                    Return False
                End If
            End If

            '必須入力
            If clmCombo.IsMustSelect AndAlso _
            currentValue Is Nothing Then
                'マイパターン
                SetCellErrorItem(Me.Item(col, row), MyForm.MyErrMessage.ErrMsgMustSelect)
                ' Required combos reject Nothing.
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' 重複判定を行います
        ''' </summary>
        ''' <remarks></remarks>
        Private Function MyDupeCheck() As Boolean
            ' An empty setting disables the duplicate check.
            If Me.IsDupeInput.Length = 0 Then
                Return True
            End If

            ' groupList holds one list of column names per '|' group.
            Dim groupList As New List(Of List(Of String))
            ' Example: "A,B|C" gives groups [A, B] and [C].
            Dim parentSpliter() As String = Me.IsDupeInput.Split("|"c)

            ' Each group is split on ',' into column names.
            For i As Integer = 0 To parentSpliter.Count - 1
                Dim current As New List(Of String)
                Dim splited() As String = parentSpliter(i).Split(","c)
                For i2 As Integer = 0 To splited.Count - 1
                    current.Add(splited(i2))
                Next
                groupList.Add(current)
            Next

            ' Every group and every row is checked so all duplicates get messages.
            Dim isError As Boolean = False

            ' Each group uses its own set of keys.
            For Each groupHeader As List(Of String) In groupList

                '1. Unique構成を取得する
                'Dictionary
                'Key 行全部の文字列 Value 行
                Dim checkHash As New Dictionary(Of String, Integer)

                ' Add rows and hidden rows are left out.
                For rIndex As Integer = 0 To Me.RowCount - 1
                    If Me.Rows(rIndex).IsNewRow Then
                        Continue For
                    End If

                    If Not Me.Rows(rIndex).Visible Then
                        '非表示行にはエラーチェックを実行しない
                        Continue For
                    End If

                    ' The key joins each column's text followed by Tab and "|", so ("AB", "") and
                    ' ("A", "B") give different keys.
                    Dim keyBuf As New System.Text.StringBuilder
                    Dim isNullValue As Boolean = True

                    ' isNullValue stays True only when every column in the group is empty text.
                    For Each colName As String In groupHeader
                        If Me.ItemStr(colName, rIndex).Length > 0 Then
                            isNullValue = False
                        End If
                        keyBuf.Append(Me.ItemStr(colName, rIndex))
                        keyBuf.Append(ControlChars.Tab).Append("|")
                    Next

                    ' All-empty rows are skipped unless IsDupeInputNullError is set.
                    If Not _isDupeInputNullError AndAlso
                        isNullValue Then
                        Continue For
                    End If

                    ' A key seen before marks a duplicate; only the first row with that key is
                    ' stored, so each later duplicate is reported against it.
                    If checkHash.ContainsKey(keyBuf.ToString()) Then
                        '入力中のデータがチェック用Listに存在する＝重複
                        'マイパターン
                        isError = True

                        ' The message names the group's column headers joined with "、".
                        Dim errBuf As New System.Text.StringBuilder
                        For i As Integer = 0 To groupHeader.Count - 1
                            errBuf.Append(Me.Columns(groupHeader(i)).HeaderText)
                            If i < groupHeader.Count - 1 Then
                                errBuf.Append("、")
                            End If
                        Next

                        ' Rows are shown one-based. Example: duplicates at index 0 and 3 give
                        ' "1行目、4行目".
                        Dim formatMsg As String = MyForm.MyErrMessage.ErrMsgGridDupe
                        formatMsg = formatMsg.Replace("$param1$", errBuf.ToString())
                        ' The first occurrence comes from checkHash, the second is the current
                        ' row.
                        formatMsg = formatMsg.Replace("$param2$", _
                            (checkHash.Item(keyBuf.ToString()) + 1).ToString() & "行目、" & _
                            (rIndex + 1).ToString() & "行目")

                        SetGridErrorItem(formatMsg.ToString())

                    Else
                        'ないとき
                        checkHash.Add(keyBuf.ToString(), rIndex)
                    End If


                Next
            Next
            ' True only when no group had a duplicate.
            Return Not isError
        End Function

        ''' <summary>
        ''' Each visible extended checkbox column with IsMustCheck needs at least one checked
        ''' non-add row; a grid with no rows passes.
        ''' </summary>
        Private Function MyMustCheckForCheckBox() As Boolean
            '全体チェック系 Mustチェック

            If Me.RowCount = 0 Then
                Return True
            End If
            Dim isErrorCheckBox As Boolean = False

            ' Every required column is tested, each failure adding the same grid message.
            For iCol As Integer = 0 To Me.Columns.Count - 1
                If TypeOf Me.Columns(iCol) Is DataGridViewCheckBoxColumnExBase Then

                    If Not Me.Columns(iCol).Visible Then
                        '非表示
                        Continue For
                    End If

                    Dim currentCol As DataGridViewCheckBoxColumnExBase = _
                        CType(Me.Columns(iCol), DataGridViewCheckBoxColumnExBase)

                    If Not currentCol.IsMustCheck Then
                        '必須でない場合は無視
                        Continue For
                    End If

                    '必須チェック
                    Dim isCheck As Boolean = False
                    ' The scan stops at the first checked row.
                    For iRow As Integer = 0 To Me.Rows.Count - 1
                        If Me.Rows(iRow).IsNewRow Then
                            '追加行
                            Continue For
                        End If
                        ' FormattedValue must be a Boolean for this cast.
                        Dim cellChecked As Boolean = _
                            DirectCast(Me.Item(iCol, iRow).FormattedValue, Boolean)
                        If cellChecked Then
                            isCheck = True
                            Exit For
                        End If
                    Next
                    ' One grid message is added per required column with nothing checked.
                    If Not isCheck Then
                        isErrorCheckBox = True
                        SetGridErrorItem("選択項目(チェックボックス)が１つも選択(チェック)されていません。項目を選択してください。")
                    End If

                End If
            Next

            If isErrorCheckBox Then
                Return False
            End If
            Return True
        End Function


#End Region

#Region " セル書式自動整形制御 "

        ''' <summary>
        '''  書式制御
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AutoFormatEnter( _
                    ByVal colText As DataGridViewTextBoxColumnExBase, _
                     ByVal col As Integer, ByVal row As Integer)
            ' Prepares the value for editing by removing what AutoFormatLeave added; empty values
            ' are left alone.
            If colText.IsAutoFormat = DataGridViewTextBoxColumnExBase.AutoFormatList.None Then
                Exit Sub
            End If

            If Me.Item(col, row).Value Is Nothing Then
                Exit Sub
            End If

            ' CType requires a value convertible to String.
            If CType(Me.Item(col, row).Value, String).Length = 0 Then
                Exit Sub
            End If

            ' The case below is chosen from IsAutoFormat.
            Dim cellValue As String = CType(Me.Item(col, row).Value, String)
            Select Case colText.IsAutoFormat
                ' Only numeric text has its leading zeros removed.
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.PadZero
                    If SharedCheck.IsNumber(cellValue) = False Then
                        Exit Sub
                    End If
                    ' A single character is kept as is.
                    If cellValue.Length <= 1 Then
                        'セル値の長さが一以下の場合は除去する頭ゼロがないため
                        Exit Sub
                    End If

                    ' Zeros are removed from all but the last character, so a zero value keeps one
                    ' digit. Example: "00120" gives "120"; "0000" gives "0".
                    Me.Item(col, row).Value = _
                                cellValue.Substring(0, cellValue.Length - 1).TrimStart("0"c) & _
                                cellValue.Substring(cellValue.Length - 1)

                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMMDD, _
                     DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMM, _
                     DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYMMDD, _
                     DataGridViewTextBoxColumnExBase.AutoFormatList.DateMMDD
                    ' Date formats only lose their slashes, leaving the digits to edit.
                    Me.Item(col, row).Value = cellValue.Replace("/", "")

                Case DataGridViewTextBoxColumnExBase.AutoFormatList.PadRightSpace, _
                     DataGridViewTextBoxColumnExBase.AutoFormatList.TrimStartPadRightSpace
                    ' Single-character values have no trailing spaces to remove.
                    If cellValue.Length <= 1 Then
                        'セル値の長さが一以下の場合は除去する末尾の空白がないため
                        Exit Sub
                    End If
                    ' Trailing spaces are trimmed but the first character is kept, so a value of
                    ' spaces keeps one. Example: "ab   " gives "ab".
                    Me.Item(col, row).Value = _
                                    cellValue.Substring(0, 1) & _
                                    cellValue.Substring(1).TrimEnd(CType(" ", Char))

                ' UserFormat hands the value to UserFormatCellBeginEdit and stores whatever
                ' CellValue the handler leaves.
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.UserFormat
                    Dim value As New UserFormatCellBeginEditEventArgs(Me.Item(col, row), cellValue)
                    RaiseEvent UserFormatCellBeginEdit(Me, value)
                    Me.Item(col, row).Value = value.CellValue
            End Select

        End Sub

        Private Sub AutoFormatLeave( _
            ByVal colText As DataGridViewTextBoxColumnExBase, _
            ByVal col As Integer, ByVal row As Integer)

            ' Applies the column's display format after editing; empty values are skipped.
            If colText.IsAutoFormat = DataGridViewTextBoxColumnExBase.AutoFormatList.None Then
                Exit Sub
            End If

            If Me.Item(col, row).Value Is Nothing Then
                Exit Sub
            End If

            If CType(Me.Item(col, row).Value, String).Length = 0 Then
                Exit Sub
            End If

            Dim cellValue As String = CType(Me.Item(col, row).Value, String)

            Select Case colText.IsAutoFormat
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.PadZero
                    If SharedCheck.IsNumber(cellValue) = False Then
                        Exit Sub
                    End If
                    ' Numeric text is left-padded with zeros to MaxInputLength. Example: "12" with
                    ' length 5 gives "00012"; longer text is not cut.
                    Me.Item(col, row).Value = cellValue.PadLeft(colText.MaxInputLength, "0"c)

                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMMDD
                    ' With IsShortCutInput, 2 or 4 digits are completed from the current date's
                    ' leading digits: 2 digits keep today's year and month, 4 digits keep today's
                    ' year; SharedFormat.DateYmdF then formats the result.
                    If cellValue.Length = 2 OrElse _
                        cellValue.Length = 4 Then
                        If colText.IsShortCutInput Then
                            ' Substring(0, 8 − length) takes the missing leading digits of today's
                            ' yyyyMMdd.
                            cellValue = Now.ToString("yyyyMMdd").Substring(0, 8 - cellValue.Length) & cellValue
                        End If
                    End If
                    Me.Item(col, row).Value = SharedFormat.DateYmdF(cellValue)
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMM
                    ' Two digits with IsShortCutInput get the current year in front.
                    If cellValue.Length = 2 AndAlso colText.IsShortCutInput Then
                        cellValue = Now.ToString("yyyy") & cellValue
                    End If
                    Me.Item(col, row).Value = SharedFormat.DateYmF(cellValue)
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYMMDD
                    ' Same short-cut rule as DateYYYYMMDD, on a six-digit yyMMdd.
                    If cellValue.Length = 2 OrElse _
                        cellValue.Length = 4 Then
                        If colText.IsShortCutInput Then
                            cellValue = Now.ToString("yyMMdd").Substring(0, 6 - cellValue.Length) & cellValue
                        End If
                    End If
                    Me.Item(col, row).Value = SharedFormat.DateSYmdF(cellValue)
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateMMDD
                    ' Two digits with IsShortCutInput get the current month in front.
                    If cellValue.Length = 2 AndAlso colText.IsShortCutInput Then
                        cellValue = Now.ToString("MM") & cellValue
                    End If
                    Me.Item(col, row).Value = SharedFormat.DateMdF(cellValue)
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.PadRightSpace
                    If cellValue.Length = 0 Then
                        Exit Sub
                    End If
                    ' Pads with spaces to MaxInputLength; longer values are not cut.
                    Me.Item(col, row).Value = cellValue.PadRight(colText.MaxInputLength, CType(" ", Char))
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.TrimStartPadRightSpace
                    If cellValue.Length = 0 Then
                        Exit Sub
                    End If
                    ' Leading spaces are removed first, then the value is padded.
                    Me.Item(col, row).Value = cellValue.TrimStart(CType(" ", Char)).PadRight(colText.MaxInputLength, CType(" ", Char))
                ' UserFormat hands the value to UserFormatCellEndEdit and stores CellValue from
                ' the handler.
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.UserFormat
                    Dim value As New UserFormatCellEndEditEventArgs(Me.Item(col, row), cellValue)
                    RaiseEvent UserFormatCellEndEdit(Me, value)
                    Me.Item(col, row).Value = value.CellValue
            End Select


        End Sub

#End Region

#Region "  MaxLength制御  "

        Private Sub SetMaxLengthBeginEdit(ByVal clmText As DataGridViewTextBoxColumnExBase, _
                                          ByVal col As Integer, ByVal row As Integer)

            ' Numeric columns get a limit from their digit settings: one for a sign, one for a
            ' point, plus integer and decimal digits. Example: minus allowed, MaxNumericSeisu 5,
            ' MaxNumericSyosu 2 gives 1 + 1 + 5 + 2 = 9.
            Dim maxLength As Integer = 0
            Select Case clmText.ErrorCheckType
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric
                    ' Room for '-' only when negatives are allowed.
                    If clmText.IsNumericMinus Then
                        maxLength += 1
                    End If
                    If clmText.MaxNumericSyosu > 0 Then
                        maxLength += 1
                    End If
                    maxLength += clmText.MaxNumericSeisu
                    maxLength += clmText.MaxNumericSyosu

                    ' When the current text is already longer, for example with commas, its length
                    ' is used so editing does not cut it. This changes the column property, shared
                    ' by all its cells.
                    Dim cellText As String = Me.ItemStr(col, row)
                    If cellText.Length > maxLength Then
                        clmText.MaxInputLength = cellText.Length
                    Else
                        clmText.MaxInputLength = maxLength
                    End If
            End Select
        End Sub


        Private Sub SetMaxLengthEndEdit(ByVal clmText As DataGridViewTextBoxColumnExBase, _
                                        ByVal col As Integer, ByVal row As Integer)
            ' After editing, numeric columns get MaxInputLength 32767 again, so the tight limit
            ' only applies while a cell is being edited.
            Dim defaultMaxLength As Integer = clmText.MaxInputLength

            Select Case clmText.ErrorCheckType
                Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric

                    '制限なし(32767文字)
                    defaultMaxLength = 32767
                    ' Other check types keep their MaxInputLength.
                    clmText.MaxInputLength = defaultMaxLength

            End Select
        End Sub
#End Region

#Region " セルカーソル移動機能"


        ''' <summary>
        ''' Advances an index by reference and returns False when it wrapped past an end.
        ''' </summary>
        Private Delegate Function CellCounter(ByRef val As Integer, ByVal max As Integer) As Boolean

        ''' <summary>
        ''' Forward search: indexes count up and wrap to 0.
        ''' </summary>
        Private Function MySelectNextCell(ByVal colStart As Integer, ByVal rowStart As Integer, _
                                          ByVal move As CellMoveModeType) As Boolean
            Return MySelectMoveCell(colStart, rowStart, move, New CellCounter(AddressOf IndexInc))
        End Function

        Private Function MySelectBackCell(ByVal colStart As Integer, ByVal rowStart As Integer, _
                                          ByVal move As CellMoveModeType) As Boolean
            Return MySelectMoveCell(colStart, rowStart, move, New CellCounter(AddressOf IndexDec))
        End Function

        ''' <summary>
        ''' 移動モードに従い次の編集可能セルを検索して移動します
        ''' </summary>
        ''' <remarks></remarks>
        Private Function MySelectMoveCell(ByVal colStart As Integer, ByVal rowStart As Integer, _
                                          ByVal move As CellMoveModeType, _
                                          ByVal counter As CellCounter) As Boolean
            ' Steps from the start cell under the chosen mode until an editable cell with
            ' CellTabStop is found. The loops bound the number of steps at ColumnCount × RowCount,
            ' so the search always ends.
            Dim colIndex As Integer = colStart
            Dim rowIndex As Integer = rowStart
            Dim colMax As Integer = ColumnCount - 1
            Dim rowMax As Integer = RowCount - 1
            ' Columns that do not implement IInputGridColumn are never stops.
            Dim isTabStop As Boolean = False

            ' The two loops only count steps; the actual position is in colIndex and rowIndex.
            For colLoop As Integer = 1 To ColumnCount
                For rowLoop As Integer = 1 To RowCount
                    Select Case move
                        ' Right then down: a wrapped column advances the row, and a wrapped row
                        ' ends the search. Example: three columns at (2, 0) steps to (0, 1).
                        Case CellMoveModeType.EnterRight
                            If Not counter(colIndex, colMax) Then
                                If Not counter(rowIndex, rowMax) Then
                                    Return False
                                End If
                            End If
                        ' Like EnterRight but the row wraps too; returning to the start cell ends
                        ' the search.
                        Case CellMoveModeType.EnterRightMore
                            If Not counter(colIndex, colMax) Then
                                counter.Invoke(rowIndex, rowMax)
                                If colIndex = colStart And rowIndex = rowStart Then
                                    Return False
                                End If
                            End If
                        ' Like EnterRight, but passing the last row moves focus to the next
                        ' control on the form.
                        Case CellMoveModeType.EnterRightNextControl
                            If Not counter(colIndex, colMax) Then
                                If Not counter(rowIndex, rowMax) Then
                                    Return FindForm.SelectNextControl(Me, True, True, True, True)
                                End If
                            End If
                        ' Down only, in the same column; passing the last row ends the search.
                        Case CellMoveModeType.EnterBottom
                            If Not counter(rowIndex, rowMax) Then
                                Return False
                            End If
                        ' Down with wrap inside the same column; returning to the start cell ends
                        ' the search.
                        Case CellMoveModeType.EnterBottomMore
                            counter.Invoke(rowIndex, rowMax)
                            If colIndex = colStart And rowIndex = rowStart Then
                                Return False
                            End If
                        Case CellMoveModeType.EnterBottomNextControl
                            If Not counter(rowIndex, rowMax) Then
                                Return FindForm.SelectNextControl(Me, True, True, True, True)
                            End If
                        ' Down then right: a wrapped row advances the column, and a wrapped column
                        ' ends the search.
                        Case CellMoveModeType.EnterBottomRight
                            If Not counter(rowIndex, rowMax) Then
                                If Not counter(colIndex, colMax) Then
                                    Return False
                                End If
                            End If
                        ' Like EnterBottomRight, but the column wraps too; returning to the start
                        ' cell ends the search.
                        Case CellMoveModeType.EnterBottomRightMore
                            If Not counter(rowIndex, rowMax) Then
                                counter.Invoke(colIndex, colMax)
                                If colIndex = colStart And rowIndex = rowStart Then
                                    Return False
                                End If
                            End If
                        ' AndAlso advances the column only after the row wrapped; when both wrap,
                        ' focus moves to the next control.
                        Case CellMoveModeType.EnterBottomRightNextControl
                            If Not counter(rowIndex, rowMax) AndAlso Not counter(colIndex, colMax) Then
                                Return FindForm.SelectNextControl(Me, True, True, True, True)
                            End If
                    End Select

                    ' isTabStop is reset for each candidate.
                    isTabStop = False
                    If TypeOf Columns(colIndex) Is IInputGridColumn Then
                        isTabStop = CType(Columns(colIndex), IInputGridColumn).CellTabStop
                    End If

                    ' The candidate needs IsCellEdit and CellTabStop; if setting CurrentCell
                    ' throws, the move reports False.
                    If IsCellEdit(colIndex, rowIndex) And isTabStop Then
                        Try
                            Me.CurrentCell = Me.Item(colIndex, rowIndex)
                        Catch ex As Exception
                            ' A failed cursor change reports no move.
                            Return False
                        End Try
                        Return True
                    End If
                Next
            Next
            ' No stop was found within the step limit.
            Return False
        End Function

        ''' <summary>
        ''' Example: max 2 with val 2 gives 3, which wraps to 0 and returns False.
        ''' </summary>
        Private Function IndexInc(ByRef val As Integer, ByVal max As Integer) As Boolean
            val += 1
            If val > max Then
                val = 0
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Example: val 0 gives -1, which wraps to max and returns False.
        ''' </summary>
        Private Function IndexDec(ByRef val As Integer, ByVal max As Integer) As Boolean
            val -= 1
            If val < 0 Then
                val = max
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Field defaults match the DefaultValue attributes, which only steer designer
        ''' serialization and Reset; changing one without the other makes the designer write wrong
        ''' values.
        ''' </summary>
        Private _cellMoveMode As CellMoveModeType = CellMoveModeType.EnterRight


        ''' <summary>
        ''' 新規行で何も入力されずEnterキーが押された場合に
        ''' 次のコントロールに移動する場合はTrueを設定します
        ''' </summary>
        ''' <remarks></remarks>
        Private _isNewRowNextControl As Boolean = True

        ''' <summary>
        ''' 編集可能なテキスト／コンボでEnterキーが押されたら
        ''' 編集状態にします
        ''' </summary>
        ''' <remarks></remarks>
        Private _isBeginEditKeyPressEnter As Boolean = True

        ''' <summary>
        ''' 編集可能なセルにフォーカスが設定された場合に
        ''' 編集状態にします
        ''' </summary>
        ''' <remarks></remarks>
        Private _isBeginEditOnEnter As Boolean = True
        ''' <summary>
        ''' SJisでの文字数入力制限か、文字数入力制限かを設定します
        ''' </summary>
        ''' <remarks></remarks>
        Private _isMaxLengthSJis As Boolean = True
        Private _changeItemLinkSetting As New List(Of ComboChangeItemLinkSetting)

        ''' <summary>
        ''' 0 means no row limit.
        ''' </summary>
        Private _maxEditRows As Integer = 0
        Private _deleteEmptyRows As DeleteEmptyRowsType = DeleteEmptyRowsType.None

        Private _isResetComboSelectIndex As Boolean = True

        Private _isAutomaticTabKey As Boolean = True

        ''' <summary>
        ''' Blank DataSourceNullValue is off by default.
        ''' </summary>
        Private _isSetBlankDataSourceNullValue As Boolean = False
        Private _cellEnterForceNoEdit As Boolean = False

        Private _isNowControlClear As Boolean = False
        Private _isRowDeleteMsg As Boolean = True
        Private _isRowDeleteMsgBtnYes As Boolean = True
        Private _isEnterComboDropDown As Boolean = True
        Private _isControlClear As Boolean = True
#End Region

#Region "エラーチェック関連"



        ''' <summary>
        ''' Keyed by cell object; ClearAllErrorItem replaces the dictionary each full check.
        ''' </summary>
        Private _cellErrorInfoList As Dictionary(Of DataGridViewCell, InputErrorInfo) = _
            New Dictionary(Of DataGridViewCell, InputErrorInfo)

        ''' <summary>
        ''' Keyed by row object, replaced like the cell store.
        ''' </summary>
        Private _rowErrorInfoList As Dictionary(Of DataGridViewRow, InputErrorInfo) = _
            New Dictionary(Of DataGridViewRow, InputErrorInfo)

        ''' <summary>
        ''' Grid-level messages; replaced by ErrorClearAll and ClearAllErrorItem.
        ''' </summary>
        Private _gridErrorInfo As InputErrorInfo = New InputErrorInfo()


        ''' <summary>
        ''' 自動エラーチェックの実行モード
        ''' </summary>
        ''' <remarks></remarks>
        Private _runErrorCheck As ControlErrorCheckMode = ControlErrorCheckMode.AllCheck
        ''' <summary>
        ''' 自動エラーチェックでHideコントロールチェックフラグ
        ''' </summary>
        ''' <remarks></remarks>
        Private _isErrorCheckForHide As Boolean = False
        ''' <summary>
        ''' 自動エラーチェックでEnableフラグがFalseのコントロールチェックフラグ
        ''' </summary>
        ''' <remarks></remarks>
        Private _isErrorCheckForDisabled As Boolean = False

        ''' <summary>
        ''' 自動エラーチェックでReadOnlyがTrueのコントロールチェックフラグ
        ''' </summary>
        ''' <remarks></remarks>
        Private _isErrorCheckForReadOnly As Boolean = False

        ''' <summary>
        ''' コントロール側で独自のErrorProviderの設定に対応するためのオブジェクト
        ''' </summary>
        ''' <remarks></remarks>
        Private _errorProviderSetting As InputErrorProviderSetting = New InputErrorProviderSetting

        ''' <summary>
        ''' 自動エラーチェックで編集不可の場合でもエラーチェックを実行する場合はTrue
        ''' </summary>
        ''' <remarks></remarks>
        Private _isErrorCheckForCellEdit As Boolean = False

        ''' <summary>
        ''' 最低１行以上の入力があるかを調査する場合に
        ''' Trueに設定してください
        ''' </summary>
        ''' <remarks></remarks>
        Private _isMustLineInput As Boolean = False

        ''' <summary>
        ''' 重複を判定する場合はグループ名を設定して利用します。
        ''' </summary>
        ''' <remarks></remarks>
        Private _isDupeInput As String = ""

        ''' <summary>
        ''' 重複の判定にデータなしの場合をエラーとみなすかを設定する
        ''' プロパティです
        ''' </summary>
        ''' <remarks></remarks>
        Private _isDupeInputNullError As Boolean = False

        ''' <summary>
        ''' 左固定列への行番号の表示方法
        ''' </summary>
        ''' <remarks></remarks>
        Private _drawHeaderSeq As DrawHeaderSeqList = DrawHeaderSeqList.None

        ''' <summary>
        ''' The same text OnCellPainting falls back to.
        ''' </summary>
        Private _drawHeaderSeqFormatString As String = "( {0} )"

        Private _viewItemName As String = ""

        Private _drawMustInputHeader As Boolean = True
        ''' <summary>
        ''' Matches the DefaultValue attribute on DrawMustInputHeaderColor.
        ''' </summary>
        Private _drawMustInputHeaderColor As Color = Color.DodgerBlue

        ''' <summary>
        ''' False：フォーカス枠を描画しないことが可能です
        ''' </summary>
        ''' <remarks></remarks>
        Private _drawFocusLine As Boolean = True

        ''' <summary>
        ''' Off by default, so SetMyDefaultCellStyle does nothing until enabled.
        ''' </summary>
        Private _useMyDefaultCellStyle As Boolean = False

        Private _myDefaultCellStyleNormal As DataGridViewCellStyleExBase = _
            New DataGridViewCellStyleExBase()

        Private _myDefaultCellStyleReadOnly As DataGridViewCellStyleExBase = _
            New DataGridViewCellStyleExBase()

        ''' <summary>
        ''' One dialog per grid for its lifetime, reused by ShowSaveDialog.
        ''' </summary>
        Private _exportFileDialog As SaveFileDialogExBase = New SaveFileDialogExBase()


#End Region

#Region " その他 "
        ''' <summary>
        ''' The grid must be hosted on a FormExBase: another form type makes the CType fail, and no
        ''' form gives Nothing, which fails at the caller's member access.
        ''' </summary>
        Private Function MyForm() As FormExBase
            Return CType(Me.FindForm, FormExBase)
        End Function

        ''' <summary>
        ''' Removes the cell's entry and blanks its ErrorText, even when there was no entry.
        ''' </summary>
        Private Sub ClearCellErrorItem(ByVal cell As DataGridViewCell)
            If _cellErrorInfoList.ContainsKey(cell) Then
                _cellErrorInfoList.Remove(cell)
            End If

            cell.ErrorText = ""
        End Sub

        ''' <summary>
        ''' Removes the row's entry and blanks its ErrorText.
        ''' </summary>
        Private Sub ClearRowErrorItem(ByVal row As DataGridViewRow)
            If _rowErrorInfoList.ContainsKey(row) Then
                _rowErrorInfoList.Remove(row)
            End If

            row.ErrorText = ""
        End Sub

        ''' <summary>
        ''' Replaces the stores instead of emptying them, blanks the grid's provider text, then
        ''' blanks ErrorText on every non-add row and its cells.
        ''' </summary>
        Private Sub ClearAllErrorItem()
            _cellErrorInfoList = New Dictionary(Of DataGridViewCell, InputErrorInfo)
            _rowErrorInfoList = New Dictionary(Of DataGridViewRow, InputErrorInfo)
            _gridErrorInfo = New InputErrorInfo()
            MyForm.MyErrProvider.SetError(Me, "")

            ' The add row keeps its ErrorText.
            For rIndex As Integer = 0 To Me.RowCount - 1
                If Me.Rows(rIndex).IsNewRow Then
                    Continue For
                End If

                Me.Rows(rIndex).ErrorText = ""
                For cIndex As Integer = 0 To Me.Columns.Count - 1
                    Me.Item(cIndex, rIndex).ErrorText = ""
                Next
            Next

        End Sub

#End Region
        ''' <summary>
        ''' Same follow-up as OnDataSourceChanged, for when the bound BindingSource's own source
        ''' changes.
        ''' </summary>
        Private Sub BindingSourceDataSourceChanged(ByVal sender As Object, ByVal e As EventArgs)
            Me.ExcuteCellLinkTextToComboRefresh()
            SelectTopCell()
        End Sub

        ''' <summary>
        ''' Enter counts only without Ctrl or Alt; Shift is allowed because callers use it to move
        ''' backwards.
        ''' </summary>
        Private Function IsMustEnterKeyProcess(ByVal keyCode As Integer) As Boolean
            If My.Computer.Keyboard.CtrlKeyDown OrElse _
                My.Computer.Keyboard.AltKeyDown Then
                Return False
            End If

            If keyCode <> Keys.Enter Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Tab is taken over only when StandardTab is off, IsAutomaticTabKey is on, and Ctrl and
        ''' Alt are up.
        ''' </summary>
        Private Function IsMustTabKeyProcess(ByVal keyCode As Integer) As Boolean
            If Me.StandardTab Then
                Return False
            End If

            If Not Me._isAutomaticTabKey Then
                Return False
            End If

            If My.Computer.Keyboard.CtrlKeyDown OrElse _
                My.Computer.Keyboard.AltKeyDown Then
                Return False
            End If

            If keyCode <> Keys.Tab Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' All modifier states must match the form's settings exactly, and the key must be the
        ''' form's search key. Example: ControlSearchUseCtrlKey True with key F4 accepts only
        ''' Ctrl+F4 with Alt and Shift up.
        ''' </summary>
        Private Function IsMustControlSearch(ByVal iSearch As IControlSearch, ByVal keyDownChar As Keys) As Boolean
            If iSearch.ControlSearchMode = ControlSearchModeList.None Then
                Return False
            End If
            ' The search key settings come from the hosting form.
            Dim frm As FormExBase = MyForm()

            'ctrl
            If My.Computer.Keyboard.CtrlKeyDown <> frm.ControlSearchUseCtrlKey Then
                Return False
            End If
            'alt
            If My.Computer.Keyboard.AltKeyDown <> frm.ControlSearchUseAltKey Then
                Return False
            End If
            'shift
            If My.Computer.Keyboard.ShiftKeyDown <> frm.ControlSearchUseShiftKey Then
                Return False
            End If
            'key
            If keyDownChar <> frm.ControlSearchKey Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Names of editable, visible extended text, combo and checkbox columns, in column index
        ''' order; both the snapshot and the comparison use this list.
        ''' </summary>
        Private Function GetModifiedTargetColumn() As List(Of String)
            Dim result As New List(Of String)
            For colIndex As Integer = 0 To Me.Columns.Count - 1
                Dim currentColumn As System.Windows.Forms.DataGridViewColumn = Me.Columns(colIndex)
                If currentColumn.ReadOnly Then
                    '読み取り専用の場合無視
                    Continue For
                End If
                If currentColumn.Visible = False Then
                    '非表示の場合無視
                    Continue For
                End If
                ' Other column types are not tracked.
                If Not TypeOf currentColumn Is DataGridViewTextBoxColumnExBase Then
                    If Not TypeOf currentColumn Is DataGridViewComboBoxColumnExBase Then
                        If Not TypeOf currentColumn Is DataGridViewCheckBoxColumnExBase Then
                            Continue For
                        End If
                    End If
                End If

                result.Add(currentColumn.Name)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Raised only with rows present and a current cell.
        ''' </summary>
        Private Sub RaiseUserRowSelectEvent(ByVal row As Integer)
            If Me.Rows.Count >= 1 AndAlso _
                Me.CurrentCell IsNot Nothing Then
                Dim rowSelectE As New UserRowSelectEventArgs(Me.Rows(row))
                RaiseEvent UserRowSelect(Me, rowSelectE)
            End If
        End Sub

        ''' <summary>
        ''' True when no message is configured or the user did not answer No.
        ''' </summary>
        Private Function RowDeleteMsg() As Boolean
            If Me._isRowDeleteMsg Then
                If MessageBoxExBase.ShowQues("指定された行を削除してもよろしいですか？", Not Me._isRowDeleteMsgBtnYes) = DialogResult.No Then
                    Return False
                End If
            End If
            Return True
        End Function


        ''' <summary>
        ''' Set in OnCellBeginEdit; the key-code fields keep the last KeyDown code until a newer one
        ''' arrives.
        ''' </summary>
        Private _editRowIndex As Integer = 0
        Private _editColIndex As Integer = 0
        Private _editTextKeyDownChar As Keys = Keys.A
        Private _editComboKeyDownChar As Keys = Keys.A


    End Class
End Namespace
