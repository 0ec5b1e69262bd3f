Imports System.IO
Imports Norroto.West.Core.EnumType
Imports Norroto.West.Core.Forms

''' <summary>
''' xUnit never runs tests of the same collection in parallel, and PrintManagerTest is also in
''' "Forms", so the two test classes never show their windows at the same time.
''' </summary>
<Collection("Forms")>
Public Class GridTest
    Inherits FormTestBase(Of GridForm)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a fresh form that is
    ''' already shown and holds three rows, with codes 1 to 3 and quantities 5 to 7.
    ''' </summary>
    Public Sub New()
        _frm.Rows.Add(New GridForm.GridRow With {.Code = "1", .Name = "一", .Qty = "5"})
        _frm.Rows.Add(New GridForm.GridRow With {.Code = "2", .Name = "二", .Qty = "6"})
        _frm.Rows.Add(New GridForm.GridRow With {.Code = "3", .Name = "三", .Qty = "7"})
        ShowForm()
    End Sub

    ''' <summary>
    ''' Returns the codes in row order; for example, "2,1,3" after the first row has moved down one
    ''' place.
    ''' </summary>
    Private Function Codes() As String
        Return String.Join(",", _frm.Rows.Select(Function(r) r.Code))
    End Function

    <Fact>
    Public Sub CheckAllMarksCellsAndTheFormListsThem()
        ' This makes two faults: row 2 loses its required code, and row 0 gets 20, above the Qty
        ' range of 1 to 10. The marks land at column/row 0/2 and 2/0, and the keys are sorted so
        ' that their order in the list does not matter.
        _frm.Rows(2).Code = ""
        _frm.Rows(0).Qty = "20"
        _frm.bs.ResetBindings(False)
        Assert.False(_frm.dgv.ErrorCheckAll())
        Assert.Equal({"0/2", "2/0"}, _frm.dgv.CellErrorInfoList.Keys.Select(Function(c) c.ColumnIndex & "/" & c.RowIndex).OrderBy(Function(k) k).ToArray())
        Assert.NotEqual("", _frm.dgv(0, 2).ErrorText)
        ' The form gathers the grid's cell errors, so MyErrorCheck fails. MyErrorShow opens a
        ' single window that names the grid by its ViewItemName, the column by its header, and the
        ' row counted from 1, so row index 2 reads as 3行目.
        _frm.MyErrorClear()
        Assert.False(_frm.MyErrorCheck(_frm))
        Dim shown = FormTestHelper.WithDialogs(Sub() _frm.MyErrorShow(), Function(f) FormTestHelper.ClickButton(f, "閉じる"))
        Assert.Contains("[ 明細 - コード ] (3行目)", Assert.Single(shown))
        Assert.Contains("[ 明細 - 数量 ] (1行目)", shown(0))
        _frm.dgv.ErrorClearAll()
        Assert.Equal("", _frm.dgv(0, 2).ErrorText)
        ' With the code and the quantity restored, the whole grid passes the check again.
        _frm.Rows(2).Code = "3"
        _frm.Rows(0).Qty = "5"
        _frm.bs.ResetBindings(False)
        Assert.True(_frm.dgv.ErrorCheckAll())
    End Sub

    <Fact>
    Public Sub ACodeTypedTwiceIsRefusedAsItIsEntered()
        ' BeginEdit(True) selects the cell text, so the typed "1" replaces the "3" in row 2 and
        ' duplicates the code of row 0. Enter then runs the unique check and leaves an error mark
        ' on the cell.
        _frm.dgv.Focus()
        _frm.dgv.CurrentCell = _frm.dgv(0, 2)
        _frm.dgv.BeginEdit(True)
        FormTestHelper.UserType(_frm.dgv.EditingControl, "1")
        FormTestHelper.UserKey(_frm.dgv.EditingControl, Keys.Enter)
        Assert.NotEqual("", _frm.dgv(0, 2).ErrorText)
    End Sub

    <Fact>
    Public Sub EnterMovesRightSkippingColumnsWithoutTabStop()
        ' With Name out of the tab stops, Enter on a cell that is not yet being edited starts
        ' editing. A second Enter moves right, past column 1, to Qty.
        _frm.colName.CellTabStop = False
        _frm.dgv.Focus()
        _frm.dgv.CurrentCell = _frm.dgv(0, 0)
        FormTestHelper.UserKey(_frm.dgv, Keys.Enter)
        Assert.True(_frm.dgv.IsCurrentCellInEditMode)
        FormTestHelper.UserKey(_frm.dgv.EditingControl, Keys.Enter)
        Assert.Equal(2, _frm.dgv.CurrentCell.ColumnIndex)
        ' Tab after the rows of the last edit were removed moves on from the cell.
        _frm.dgv.EndEdit()
        ' This turns off both the new row and editing on Enter. After row 2 is edited, rows 2 and
        ' 1 are removed, leaving only row 0, and Tab from its code cell must still skip Name and
        ' land on (2, 0).
        _frm.dgv.AllowUserToAddRows = False
        _frm.dgv.IsBeginEditOnEnter = False
        _frm.dgv.CurrentCell = _frm.dgv(0, 2)
        _frm.dgv.BeginEdit(True)
        _frm.dgv.EndEdit()
        _frm.Rows.RemoveAt(2)
        _frm.Rows.RemoveAt(1)
        _frm.bs.ResetBindings(False)
        _frm.dgv.CurrentCell = _frm.dgv(0, 0)
        FormTestHelper.UserKey(_frm.dgv, Keys.Tab)
        Assert.Equal(New Point(2, 0), _frm.dgv.CurrentCellAddress)
    End Sub

    <Fact>
    Public Sub EnterInTheNewRowOfAnUnboundGridChecksTheCellAndMovesAlongItsRow()
        ' Unbinding keeps the columns the form added but leaves no rows, so row 0 is the grid's
        ' new row.
        _frm.dgv.DataSource = Nothing
        ' "12" meets the minimum length of 2, so it is kept and Enter moves right to (1, 0). In
        ' row 1 the single "3" is too short, so the cursor stays at (0, 1) and the cell is marked.
        _frm.colCode.MinInputLength = 2
        _frm.dgv.Focus()
        _frm.dgv.CurrentCell = _frm.dgv(0, 0)
        _frm.dgv.BeginEdit(True)
        FormTestHelper.UserType(_frm.dgv.EditingControl, "12")
        FormTestHelper.UserKey(_frm.dgv.EditingControl, Keys.Enter)
        Assert.Equal(New Point(1, 0), _frm.dgv.CurrentCellAddress)
        Assert.Equal("12", _frm.dgv(0, 0).Value)
        _frm.dgv.CurrentCell = _frm.dgv(0, 1)
        _frm.dgv.BeginEdit(True)
        FormTestHelper.UserType(_frm.dgv.EditingControl, "3")
        FormTestHelper.UserKey(_frm.dgv.EditingControl, Keys.Enter)
        Assert.Equal(New Point(0, 1), _frm.dgv.CurrentCellAddress)
        Assert.NotEqual("", _frm.dgv(0, 1).ErrorText)
    End Sub

    <Fact>
    Public Sub TypingIsFilteredByTheColumnCheck()
        _frm.dgv.Focus()
        _frm.dgv.CurrentCell = _frm.dgv(0, 0)
        _frm.dgv.BeginEdit(True)
        Application.DoEvents()
        ' The Number check drops the letter, so "a9" stores "9". The grid records a user change,
        ' which stays until UserModifiedReset clears it.
        FormTestHelper.UserType(_frm.dgv.EditingControl, "a9")
        _frm.dgv.EndEdit()
        Assert.Equal("9", _frm.Rows(0).Code)
        Assert.True(_frm.dgv.UserModified)
        _frm.dgv.UserModifiedReset()
        Assert.False(_frm.dgv.UserModified)
        ' NarrowChar with IsAutoCast turns the wide katakana ガ into its narrow form, the two
        ' characters ｶﾞ, and keeps the narrow "a" as it is.
        _frm.colName.ErrorCheckType = DataGridViewColumn.DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.NarrowChar
        _frm.colName.IsAutoCast = True
        _frm.dgv.CurrentCell = _frm.dgv(1, 0)
        _frm.dgv.BeginEdit(True)
        FormTestHelper.UserType(_frm.dgv.EditingControl, "aガ")
        _frm.dgv.EndEdit()
        Assert.Equal("aｶﾞ", _frm.Rows(0).Name)
    End Sub

    <Fact>
    Public Sub RowsMoveUpDownAndToTheEnds()
        ' RowMove(True) moves the current row down one place, and RowMoveMost(True) moves it to
        ' the end. Code 1 is moved each time: 1,2,3 becomes 2,1,3 and then 2,3,1.
        _frm.dgv.CurrentCell = _frm.dgv(0, 0)
        _frm.dgv.RowMove(True)
        Assert.Equal("2,1,3", Codes())
        _frm.dgv.RowMoveMost(True)
        Assert.Equal("2,3,1", Codes())
        _frm.dgv.RowMove(False)
        Assert.Equal("2,1,3", Codes())
        ' The cursor goes with the row moved up, so the next move takes the same row.
        _frm.dgv.CurrentCell = _frm.dgv(0, 1)
        ' Row 1 holds code 1 here: moving it up gives 1,2,3, and then sending it to the end gives
        ' 2,3,1.
        _frm.dgv.RowMove(False)
        Assert.Equal("1,2,3", Codes())
        _frm.dgv.RowMoveMost(True)
        Assert.Equal("2,3,1", Codes())
    End Sub

    Public Class Pick
        Public Property Value As String
    End Class

    <Fact>
    Public Sub ColumnPickListWritesIntoTheBoundItem()
        ' The pick window lists the Pick items by Value. The answer types 乙 into the window's
        ' first text box and clicks 選択, and ResultMember makes the chosen Value land in the Name
        ' of row 1.
        _frm.colName.ControlSearchMode = ControlSearchModeList.EasySearch
        With _frm.colName.EasySearchParams
            .SearchDataSource = New List(Of Pick) From {New Pick With {.Value = "甲"}, New Pick With {.Value = "乙"}}
            .SearchItems.Add(New EasySearchWindowParamItems With {.DataPropertyName = "Value", .Text = "値"})
            .ResultMember = "Value"
        End With
        _frm.dgv.Focus()
        _frm.dgv.CurrentCell = _frm.dgv(1, 1)
        FormTestHelper.WithDialogs(Sub() _frm.colName.ControlSearchExcute(),
                                   Function(f)
                                       FormTestHelper.AllControls(f).OfType(Of TextBox)().First().Text = "乙"
                                       Return FormTestHelper.ClickButton(f, "選択")
                                   End Function)
        Assert.Equal("乙", _frm.Rows(1).Name)
        ' A cloned column keeps the parameters as they were and has its own from then on.
        For Each col As Object In {_frm.colName, New DataGridViewColumn.DataGridViewComboBoxColumnExBase}
            col.EasySearchParams.ResultMember = "Value"
            Dim copy = col.Clone()
            copy.EasySearchParams.ResultMember = "Other"
            Assert.Equal("Value", col.EasySearchParams.ResultMember)
        Next
    End Sub

    <Fact>
    Public Sub GridWideChecksAndEmptyRows()
        ' Empty rows are dropped when ErrorCheckAll runs, so the blank fourth row is gone after
        ' the check and three rows remain.
        _frm.dgv.DeleteEmptyRows = DataGridViewExBase.DeleteEmptyRowsType.ForErrorCheckAll
        _frm.Rows.Add(New GridForm.GridRow With {.Code = "", .Name = "", .Qty = ""})
        ' IsDupeInput names colName, so rows 0 and 2, both named 一, produce a single grid-wide
        ' message that mentions 1行目.
        _frm.dgv.IsDupeInput = "colName"
        _frm.Rows(2).Name = "一"
        _frm.bs.ResetBindings(False)
        Assert.False(_frm.dgv.ErrorCheckAll())
        Assert.Equal(3, _frm.Rows.Count)
        Assert.Contains("1行目", Assert.Single(_frm.dgv.GridErrorInfo.ErrorMessageList))
        _frm.Rows(2).Name = "三"
        ' With IsMustCheck set, the check fails while no row is ticked and passes once row 1 is
        ' ticked.
        _frm.colChk.IsMustCheck = True
        _frm.bs.ResetBindings(False)
        Assert.False(_frm.dgv.ErrorCheckAll())
        _frm.Rows(1).Target = True
        _frm.bs.ResetBindings(False)
        Assert.True(_frm.dgv.ErrorCheckAll())
    End Sub

    <Fact>
    Public Sub CellFormatsAreRemovedForEditingAndAddedAfter()
        ' The date format is applied only outside editing. The editor shows the bare 20261215, and
        ' leaving the cell writes 2026/12/15 back into the bound item.
        _frm.colName.IsAutoFormat = Norroto.West.Core.Forms.DataGridViewColumn.DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMMDD
        _frm.Rows(0).Name = "20261215"
        _frm.bs.ResetBindings(False)
        _frm.dgv.Focus()
        _frm.dgv.CurrentCell = _frm.dgv(1, 0)
        _frm.dgv.BeginEdit(True)
        Application.DoEvents()
        Assert.Equal("20261215", _frm.dgv.EditingControl.Text)
        _frm.dgv.EndEdit()
        _frm.dgv.CurrentCell = _frm.dgv(2, 0)
        Assert.Equal("2026/12/15", _frm.Rows(0).Name)
    End Sub

    <Fact>
    Public Sub ToolStripMovesRowsWhenEnabled()
        _frm.tsg.EnabledUpDownButtons = True
        _frm.dgv.CurrentCell = _frm.dgv(0, 0)
        ' The tool strip control hosts an inner ToolStrip, and its items are looked up by name.
        Dim strip = FormTestHelper.AllControls(_frm.tsg).OfType(Of ToolStrip)().First()
        ' With code 1 current, Down gives 2,1,3, and MostDown then sends the same row to the end,
        ' giving 2,3,1.
        strip.Items("tsbDown").PerformClick()
        Assert.Equal("2,1,3", Codes())
        strip.Items("tsbMostDown").PerformClick()
        Assert.Equal("2,3,1", Codes())
    End Sub

    <Fact>
    Public Sub TextAndComboColumnsFollowEachOther()
        ' This column is appended after the four form columns, so it is column 4. It and colName
        ' name each other as link partners.
        Dim colKbn As New DataGridViewColumn.DataGridViewComboBoxColumnExBase With {
            .Name = "colKbn", .DataPropertyName = "Kbn", .ValueMember = "Value", .DisplayMember = "Value", .LinkTextColumnName = "colName",
            .DataSource = New List(Of Pick) From {New Pick With {.Value = "A"}, New Pick With {.Value = "B"}}}
        _frm.dgv.Columns.Add(colKbn)
        _frm.colName.LinkComboColumnName = "colKbn"
        ' Text B is in the list, so the combo takes B. Z is not in the list, so the call returns
        ' False and the combo is cleared to Nothing. In the other direction, combo value A is
        ' copied into the text cell of row 1.
        _frm.dgv(1, 0).Value = "B"
        Assert.True(_frm.dgv.ExcuteCellLinkTextToCombo(1, 0))
        Assert.Equal("B", _frm.dgv(4, 0).Value)
        _frm.dgv(1, 0).Value = "Z"
        Assert.False(_frm.dgv.ExcuteCellLinkTextToCombo(1, 0))
        Assert.Null(_frm.dgv(4, 0).Value)
        _frm.dgv(4, 1).Value = "A"
        Assert.True(_frm.dgv.ExcuteCellLinkTextToCombo(4, 1))
        Assert.Equal("A", _frm.dgv(1, 1).Value)
    End Sub

    <Fact>
    Public Sub NumbersShowWithSeparatorsOutsideEditing()
        ' Only the formatted value carries the separators: 1234567 is shown as 1,234,567.
        _frm.colQty.IsAutoFormat = Norroto.West.Core.Forms.DataGridViewColumn.DataGridViewTextBoxColumnExBase.AutoFormatList.Numeric
        _frm.Rows(0).Qty = "1234567"
        _frm.bs.ResetBindings(False)
        Assert.Equal("1,234,567", _frm.dgv(2, 0).FormattedValue)
    End Sub

    <Fact>
    Public Sub RowsPastTheLimitAreNotEditedAndEnterLeavesTheGrid()
        ' Rows 0 to 2 are bound and row 3 is the new row, which the limit of 3 keeps from being
        ' edited. Enter there passes the focus to txtAfter, the next control in tab order.
        _frm.dgv.MaxEditRows = 3
        _frm.dgv.IsNewRowNextControl = True
        _frm.dgv.Focus()
        _frm.dgv.CurrentCell = _frm.dgv(0, 3)
        Assert.False(_frm.dgv.BeginEdit(True))
        FormTestHelper.UserKey(_frm.dgv, Keys.Enter)
        Assert.Same(_frm.txtAfter, _frm.ActiveControl)
    End Sub

End Class
