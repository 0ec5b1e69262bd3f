' Supplies a toolbar user control that drives a linked DataGridViewExBase: its buttons export to
' CSV, move the current record, reorder rows and delete the current row by calling methods on that
' grid. All grid work goes through the _linkDataGridView field, so LinkDataGridView must be
' assigned before any button is clicked. The display properties hand their values to the inner
' tool strip, tstMain, and the button properties read and write the Visible or Enabled state of
' the inner buttons directly. The delete button's Enabled state is kept in step with the grid's
' AllowUserToDeleteRows, both when the grid is assigned and whenever that setting changes.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace Norroto.West.Core
''' <summary>
''' DataGridViewExBaseコントロールを使用するためのToolStripExBaseデザイン部品
''' </summary>
''' <remarks></remarks>
<ToolboxBitmap(GetType(ToolStrip))> _
Public Class ToolStripDataGridViewExBase
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' ToolStripDataGridViewExBaseコンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.SetStyle(ControlStyles.Selectable, False)
    End Sub
#Region "private field"
    ''' <summary>
    ''' 連動するDataGridViewExBaseコントロール
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend WithEvents _linkDataGridView As DataGridViewExBase = Nothing

    ''' <summary>
    ''' Renderリテラル
    ''' </summary>
    ''' <remarks></remarks>
    Private _useCustomRenderer As Boolean = False
    ''' <summary>
    ''' CornerRoundリテラル
    ''' </summary>
    ''' <remarks></remarks>
    Private _roundedEdges As Boolean = True
    ''' <summary>
    ''' 描画用レンダラー
    ''' </summary>
    ''' <remarks></remarks>
    Private _myRenderer As New CustomProfessionalRenderer
#End Region
#Region "property"
    ''' <summary>
    ''' 連動するDataGridViewExBaseコントロールを取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(GetType(DataGridViewExBase), "Nothing")> _
    <Browsable(True)> _
    <Category("Extend - 連動")> _
    <Description("連動するDataGridViewExBaseコントロールを取得／設定します")> _
    Public Property LinkDataGridView() As DataGridViewExBase
        Get
            Return _linkDataGridView
        End Get
        Set(ByVal value As DataGridViewExBase)
            ' Because the field is declared WithEvents, assigning it moves the
            ' AllowUserToDeleteRowsChanged handler from the old grid to the new one.
            _linkDataGridView = value
            '行削除指示
            If _linkDataGridView IsNot Nothing Then
                ' A new grid's delete permission overrides any earlier EnabledDeleteButton
                ' setting. Assigning Nothing leaves the button's state as it was.
                tsbDelete.Enabled = _linkDataGridView.AllowUserToDeleteRows
            End If
        End Set
    End Property
    ''' <summary>
    ''' カスタムレンダリングを使用する設定／取得を行います
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Extend - 表示")> _
    <Description("カスタムレンダリングを使用する場合はTrueを設定します。また、実行時のフォームロード中にデザインを変更した場合は明示的にSetMyRendererメソッドを呼び出さないとデザインは反映されません。")> _
    <Browsable(True)> _
    <DefaultValue(False)> _
    Public Property UseCustomRenderer() As Boolean
        Get
            Return _useCustomRenderer
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored both here and on tstMain. At design time the renderer is applied
            ' at once so the designer shows the change, but at run time this setter does not call
            ' tstMain.SetMyRenderer.
            _useCustomRenderer = value
            tstMain.UseCustomRenderer = value

            If DesignMode Then
                ' The shared _myRenderer instance is passed as a ProfessionalColorTable, so color
                ' changes made through MyRenderer reach the strip through this same object.
                tstMain.SetMyRenderer(CType(_myRenderer, System.Windows.Forms.ProfessionalColorTable))
            End If
        End Set
    End Property
    ''' <summary>
    ''' カスタム　コーナー形状使用する設定／取得を行います
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(True)> _
    <Browsable(True)> _
    <Description("コントロールの角を丸めて表示する場合はTrueを設定します。")> _
    <Category("Extend - 表示")> _
    Public Property RoundedEdges() As Boolean
        Get
            Return _roundedEdges
        End Get
        Set(ByVal value As Boolean)
            ' Same pattern as UseCustomRenderer: the value is forwarded to tstMain, and the
            ' renderer is re-applied only in design mode.
            _roundedEdges = value
            tstMain.RoundedEdges = value

            If DesignMode Then
                tstMain.SetMyRenderer(CType(_myRenderer, System.Windows.Forms.ProfessionalColorTable))
            End If
        End Set
    End Property
    ''' <summary>
    ''' 描画設定色を設定する為のレンダークラスを取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Extend - 表示")> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    <Browsable(True)> _
    <Description("toolStrip関連のデザイン情報を設定します")> _
    Public ReadOnly Property MyRenderer() As CustomProfessionalRenderer
        Get
            ' Read-only but serialized as Content, so the designer saves the renderer's own
            ' settings rather than replacing the object.
            Return _myRenderer
        End Get
    End Property
    ''' <summary>
    ''' ＣＳＶ出力ボタンの表示設定を取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Extend - ボタン属性")> _
    <Description("ＣＳＶ出力ボタンの表示設定を取得／設定します")> _
    <Browsable(True)> _
    <DefaultValue(True)> _
    Public Property ShowSaveCsvButton() As Boolean
        Get
            Return tsbSaveCsv.Visible
        End Get
        Set(ByVal value As Boolean)
            tsbSaveCsv.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' 選択レコード移動ボタンの表示設定を取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(True)> _
    <Browsable(True)> _
    <Category("Extend - ボタン属性")> _
    <Description("選択レコード移動ボタンの表示設定を取得／設定します")> _
    Public Property ShowRecordMoveButtons() As Boolean
        Get
            ' Only tsbFirst is read, because the setter always changes the four move buttons and
            ' their separator together.
            Return tsbFirst.Visible
        End Get
        Set(ByVal value As Boolean)
            tsbFirst.Visible = value
            tsbPrevious.Visible = value
            tsbNext.Visible = value
            tsbLast.Visible = value
            ' The separator is hidden along with the buttons so no stray divider is left behind.
            tssSeparatorMove.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' 行移動ボタンの表示設定を取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Extend - ボタン属性")> _
    <DefaultValue(True)> _
    <Description("行移動ボタンの表示設定を取得／設定します")> _
    <Browsable(True)> _
    Public Property ShowUpDonwButtons() As Boolean
        Get
            ' tsbUp is used as the representative for all six controls that the setter switches
            ' together.
            Return tsbUp.Visible
        End Get
        Set(ByVal value As Boolean)
            tsbUp.Visible = value
            tsbDown.Visible = value
            tssSeparatorUpDown.Visible = value

            ' The most-up and most-down buttons and their separator follow the same value as the
            ' single-step buttons.
            tsbMostUp.Visible = value
            tsbMostDown.Visible = value
            tssSeparatorMostUpDown.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' 行削除ボタンの表示設定を取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(True)> _
    <DefaultValue(True)> _
    <Category("Extend - ボタン属性")> _
    <Description("行削除ボタンの表示設定を取得／設定します")> _
    Public Property ShowDeleteButton() As Boolean
        Get
            Return tsbDelete.Visible
        End Get
        Set(ByVal value As Boolean)
            tsbDelete.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' ＣＳＶ出力ボタンの操作設定を取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("ＣＳＶ出力ボタンの操作設定を取得／設定します")> _
    <Category("Extend - ボタン属性")> _
    <Browsable(True)> _
    <DefaultValue(True)> _
    Public Property EnabledSaveCsvButton() As Boolean
        Get
            Return tsbSaveCsv.Enabled
        End Get
        Set(ByVal value As Boolean)
            tsbSaveCsv.Enabled = value
        End Set
    End Property
    ''' <summary>
    ''' 選択レコード移動ボタンの操作設定を取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Extend - ボタン属性")> _
    <Browsable(True)> _
    <Description("選択レコード移動ボタンの操作設定を取得／設定します")> _
    <DefaultValue(True)> _
    Public Property EnabledRecordMoveButtons() As Boolean
        Get
            ' Reads tsbFirst only. The setter keeps all four move buttons in step, but the
            ' separator has no Enabled state to change.
            Return tsbFirst.Enabled
        End Get
        Set(ByVal value As Boolean)
            tsbFirst.Enabled = value
            tsbPrevious.Enabled = value
            tsbNext.Enabled = value
            tsbLast.Enabled = value
        End Set
    End Property
    ''' <summary>
    ''' 行移動ボタンの操作設定を取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(False)> _
    <Category("Extend - ボタン属性")> _
    <Description("行移動ボタンの操作設定を取得／設定します")> _
    <Browsable(True)> _
    Public Property EnabledUpDownButtons() As Boolean
        Get
            ' Its DefaultValue is False while the visibility default is True, so by default the
            ' reorder buttons are shown but the value treated as the default is disabled.
            Return tsbUp.Enabled
        End Get
        Set(ByVal value As Boolean)
            tsbUp.Enabled = value
            tsbDown.Enabled = value

            tsbMostUp.Enabled = value
            tsbMostDown.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' 行削除ボタンの操作設定を取得／設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Extend - ボタン属性")> _
    <Browsable(False)> _
    <Description("行削除ボタンの操作設定を取得／設定します")> _
    Public Property EnabledDeleteButton() As Boolean
        Get
            ' Not shown in the property grid and has no DefaultValue. The value can be overwritten
            ' whenever LinkDataGridView is assigned or the grid's AllowUserToDeleteRows changes.
            Return tsbDelete.Enabled
        End Get
        Set(ByVal value As Boolean)
            tsbDelete.Enabled = value
        End Set
    End Property
#End Region
#Region "event procedure"
    ''' <summary>
    ''' 【ボタン】ＣＳＶ形式ファイルへ出力
    ''' </summary>
    ''' <param name="sender">判別用パラメータ</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub tsbSaveCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveCsv.Click
        ' Expects LinkDataGridView to be assigned. The export itself, including its dialog, is
        ' handled by the grid.
        _linkDataGridView.ExportDialogToCsv(True)
    End Sub

#Region "Move Current Row"
    ''' <summary>
    ''' Selects the target row used in MoveCurrentRow. First and Previous share the top-edge check,
    ''' and Next and Last share the bottom-edge check.
    ''' </summary>
    Private Enum RecordMoveType
        MvFirst
        MvPrevious
        MvNext
        MvLast
    End Enum

    ''' <summary>
    ''' 先頭行に移動
    ''' </summary>
    ''' <param name="sender">判別用パラメータ</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirst.Click
        ' All four navigation handlers go through MoveCurrentRow, so the edge checks and selection
        ' handling are applied in one place.
        MoveCurrentRow(RecordMoveType.MvFirst)
    End Sub
    ''' <summary>
    ''' 前行に移動
    ''' </summary>
    ''' <param name="sender">判別用パラメータ</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click
        MoveCurrentRow(RecordMoveType.MvPrevious)
    End Sub
    ''' <summary>
    ''' 次行に移動
    ''' </summary>
    ''' <param name="sender">判別用パラメータ</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub tsbNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNext.Click
        MoveCurrentRow(RecordMoveType.MvNext)
    End Sub
    ''' <summary>
    ''' 最終行に移動
    ''' </summary>
    ''' <param name="sender">判別用パラメータ</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub tsbLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbLast.Click
        MoveCurrentRow(RecordMoveType.MvLast)
    End Sub
#End Region

    ''' <summary>
    ''' 行削除処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        ' Passes True to the grid's RowRemoveCurrent, which decides how the current row is
        ' removed.
        _linkDataGridView.RowRemoveCurrent(True)
    End Sub

    ''' <summary>
    ''' 選択行が存在する場合に行を移動する
    ''' </summary>
    ''' <param name="sender">判別用パラメータ</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub tsbUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbUp.Click
        ' The single-step buttons call RowMove, with False for up and True for down.
        _linkDataGridView.RowMove(False)
    End Sub
    Private Sub tsbDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDown.Click
        _linkDataGridView.RowMove(True)
    End Sub
    Private Sub tsbMostUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMostUp.Click
        ' The most buttons call RowMoveMost with the same direction convention: False toward the
        ' top, True toward the bottom.
        _linkDataGridView.RowMoveMost(False)
    End Sub
    Private Sub tsbMostDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMostDown.Click
        _linkDataGridView.RowMoveMost(True)
    End Sub
    ''' <summary>
    ''' 連動するDataGridViewExBaseの行削除やボタンの状態を監視し連動する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LinkDataGridView_AllowUserToDeleteRowsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _linkDataGridView.AllowUserToDeleteRowsChanged
        ' Keeps the delete button in step with a change made to the grid after it was linked.
        tsbDelete.Enabled = _linkDataGridView.AllowUserToDeleteRows
    End Sub
    ''' <summary>
    ''' 指定されたレコード移動種別に基づき行移動させる
    ''' </summary>
    ''' <param name="move">レコード移動種別</param>
    ''' <remarks></remarks>
    Private Sub MoveCurrentRow(ByVal move As RecordMoveType)
        ' The grid must be linked. Every early Return below leaves the current cell, the selection
        ' and the edit state unchanged.
        With _linkDataGridView
            '移動すべきカレントセルがPreviewRowの場合は表示移動不要
            If .CurrentCell Is Nothing Then Return
            'レコードが２件存在しない場合: 戻る
            If .Rows.Count <= 1 Then Return
            Dim lastIndex As Integer = .Rows.Count - 1
            ' The new-row placeholder is excluded from the last record. Example: 10 rows with
            ' NewRowIndex 9 gives lastIndex 8. With no placeholder, NewRowIndex is -1 and
            ' lastIndex stays at Rows.Count - 1.
            If .NewRowIndex >= 0 Then lastIndex = .NewRowIndex - 1

            '先頭移動指示によりカレントセルが先頭に存在する場合: 戻る
            '前へ移動: かつカレントセルが先頭に存在する場合: 戻る
            '次行移動指示によりカレントセルが末尾に存在する場合: 戻る
            '最終移動: かつカレントセルが末尾に存在する場合: 戻る
            Select Case move
                Case RecordMoveType.MvFirst, RecordMoveType.MvPrevious
                    ' Prevents MvPrevious from asking for row -1, and makes MvFirst a no-op when
                    ' the current cell is already at the top.
                    If .CurrentCell.RowIndex <= 0 Then Return
                ' Example: with lastIndex 8 and the current row at 8, MvNext and MvLast return.
                ' Without this check, MvNext would land on row 9, which is the placeholder.
                Case RecordMoveType.MvNext, RecordMoveType.MvLast
                    ' Rows.Count includes the new-row placeholder when the grid allows adding
                    ' rows, so lastIndex stops before that placeholder row.
                    If .CurrentCell.RowIndex >= lastIndex Then Return
            End Select
            '編集状態の場合 解除
            If .CurrentCell.IsInEditMode Then .EndEdit()

            ' The Finally clause resets CellEnterForceNoEdit even if changing CurrentCell throws,
            ' so the flag is never left on.
            Try
                ' The flag stays True only while CurrentCell is being changed and the selection
                ' reset below runs.
                .CellEnterForceNoEdit = True

                ' The column of the current cell is kept, so navigation changes only the row.
                Dim col As Integer = .CurrentCell.ColumnIndex

                Select Case move
                    Case RecordMoveType.MvFirst
                        '先頭移動(行先頭スクロール)
                        .CurrentCell = .Item(col, 0)
                    Case RecordMoveType.MvPrevious
                        '前行を移動(上スクロール)
                        .CurrentCell = .Item(col, .CurrentCell.RowIndex - 1)
                    Case RecordMoveType.MvNext
                        '次行を移動(下スクロール)
                        .CurrentCell = .Item(col, .CurrentCell.RowIndex + 1)
                    Case RecordMoveType.MvLast
                        '最終行を選択(最終行スクロール)
                        .CurrentCell = .Item(col, lastIndex)
                End Select

                '選択を外す
                .ClearSelection()

                '選択行再設定
                If .MultiSelect Then
                    ' In multi-select mode the whole current row is selected. Otherwise only the
                    ' current cell is selected, so after navigation exactly one row or one cell is
                    ' highlighted.
                    .CurrentRow.Selected = True
                Else
                    .CurrentCell.Selected = True
                End If
            Finally
                ' Reset here so that later cell entry on the grid is handled normally.
                .CellEnterForceNoEdit = False
            End Try
        End With
    End Sub

#End Region

End Class
End Namespace
