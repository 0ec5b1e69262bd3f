Imports System.IO
Imports Norroto.West.Core.EnumType
Imports Norroto.West.Core.Forms
Imports CalviRex.Forms

''' <summary>
''' xUnit runs test classes that share the "Forms" collection one at a time, not in parallel.
''' </summary>
<Collection("Forms")>
Public Class ControlsTest
    Inherits FormTestBase(Of ControlsForm)

    ''' <summary>
    ''' xUnit makes a new instance for each test, so ShowForm runs before every test.
    ''' </summary>
    Public Sub New()
        ShowForm()
    End Sub

    Private Function Errors() As String
        ' MyErrorShow opens the error dialog and the handler closes it with its "閉じる" button; the
        ' results are joined with "|" so one Contains can search them all.
        Return String.Join("|", FormTestHelper.WithDialogs(Sub() _frm.MyErrorShow(), Function(f) FormTestHelper.ClickButton(f, "閉じる")))
    End Function

    Private Shared Function Check(ByVal txt As TextBoxEx, ByVal value As String) As Boolean
        ' The value is set straight into Text, not typed, so key filtering is bypassed and only
        ' ErrorCheck judges it.
        txt.Text = value
        Return txt.ErrorCheck()
    End Function

    <Fact>
    Public Sub FormCheckListsEveryFailingControl()
        ' Errors are cleared first so the form check starts from an empty list; only the
        ' must-input controls txtNum, cmb and clb are expected to fail, not the empty, optional
        ' date.
        _frm.MyErrorClear()
        Assert.False(_frm.MyErrorCheck(_frm))
        Dim text = Errors()
        Assert.Contains("必須入力です。値を入力してください。[ 数量 ]", text)
        Assert.Contains("[ 区分 ]", text)
        Assert.Contains("[ 対象 ]", text)
        Assert.DoesNotContain("[ 日付 ]", text)
        Assert.Contains("必須入力です。", _frm.MyErrProvider.GetError(_frm.txtNum))
    End Sub

    <Fact>
    Public Sub EnterChecksFormatsAndMovesToTheNextControl()
        ' Enter runs the check and the date format, then moves focus to the next tab index, txtZip
        ' (TabIndex 2).
        FormTestHelper.UserType(_frm.txtDate, "20261215")
        FormTestHelper.UserKey(_frm.txtDate, Keys.Enter)
        Assert.Same(_frm.txtZip, _frm.ActiveControl)
        Assert.Equal("2026/12/15", _frm.txtDate.Text)
        ' The letter is dropped while typing, and the seven digits left are shown in zip form as
        ' 123-4567.
        FormTestHelper.UserType(_frm.txtZip, "1a234567")
        Assert.Equal("123-4567", _frm.txtZip.Text)
        FormTestHelper.UserClick(_frm.txtDate)
        Assert.Same(_frm.txtDate, _frm.ActiveControl)
        ' While the box has focus the raw digits come back, and leaving it restores the formatted
        ' date.
        _frm.txtDate.SelectAll()
        Assert.Equal("20261215", _frm.txtDate.SelectedText)
        FormTestHelper.UserClick(_frm.txtNum)
        Assert.Equal("2026/12/15", _frm.txtDate.Text)
    End Sub

    <Fact>
    Public Sub FormatsAreShownOnLeaveAndRemovedOnEnter()
        _frm.txtLinked.IsAutoFormat = TextBoxExBase.AutoFormatList.Numeric
        _frm.txtLinked.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.Numeric
        ' Nine integer digits are allowed so that seven digits pass the Numeric check.
        _frm.txtLinked.MaxNumericSeisu = 9
        FormTestHelper.UserType(_frm.txtLinked, "1234567")
        FormTestHelper.UserClick(_frm.txtNum)
        ' Lines(0) shows the displayed text, with separators, while Text keeps the raw digits.
        Assert.Equal("1,234,567", _frm.txtLinked.Lines(0))
        Assert.Equal("1234567", _frm.txtLinked.Text)
        FormTestHelper.UserClick(_frm.txtLinked)
        Assert.Equal("1234567", _frm.txtLinked.Lines(0))
        _frm.txtSjis.IsAutoFormat = TextBoxExBase.AutoFormatList.PadZero
        ' PadZero fills up to MaxLength 4, so "12" is shown as "0012".
        FormTestHelper.UserType(_frm.txtSjis, "12")
        FormTestHelper.UserClick(_frm.txtNum)
        Assert.Equal("0012", _frm.txtSjis.Lines(0))
        FormTestHelper.UserType(_frm.txtZip, "1234567")
        FormTestHelper.UserType(_frm.txtDate, "05")
        FormTestHelper.UserClick(_frm.txtNum)
        Assert.Equal("123-4567", _frm.txtZip.Lines(0))
        ' The zip and the shortcut date are formatted only when focus leaves them.
        Assert.Equal(Date.Today.ToString("yyyy/MM/") & "05", _frm.txtDate.Lines(0))
    End Sub

    <Fact>
    Public Sub TheErrorBalloonCoversOnlyItselfAndStaysAwayWhenHidden()
        _frm.txtNum.Focus()
        Application.DoEvents()
        Assert.False(_frm.txtNum.ErrorCheck())
        Assert.Equal("必須入力です。" & vbCrLf & "値を入力してください。", _frm.MyErrProvider.GetError(_frm.txtNum))
        Application.DoEvents()
        ' The balloon's popup form is private, so it is read through reflection to check its
        ' screen bounds.
        Dim popup = CType(GetType(SameToolTip).GetProperty("_popupForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                               .GetValue(_frm.ErrorToolTip), Form)
        ' The box is converted to screen coordinates so it can be compared with the popup, which
        ' is a top-level form.
        Dim txt = _frm.txtNum.RectangleToScreen(_frm.txtNum.ClientRectangle)
        ' The popup's top edge is expected within 5 px of the box's bottom edge.
        Assert.InRange(popup.Top, txt.Bottom - 5, txt.Bottom + 5)
        Assert.InRange(popup.Width, 50, 300)
        Assert.InRange(popup.Height, 30, 100)
        FormTestHelper.UserClick(_frm.txtDate)
        ' Refresh and DoEvents let pending moves finish before the bounds are read.
        popup.Refresh()
        Application.DoEvents()
        ' After focus moves on, the popup is expected to be parked off-screen above and to the
        ' left, with negative bottom and right, not closed.
        Assert.True(popup.Bottom < 0 AndAlso popup.Right < 0, popup.Bounds.ToString())
        ' A one-line balloon to the right of the box is tall enough for its arrow (45 px and the shadow).
        _frm.ErrorToolTip.ShowAlign = SameToolTip.ShowAlignList.RightTop
        _frm.ErrorToolTip.ShowPopup("必須", _frm.txtZip)
        popup.Refresh()
        Application.DoEvents()
        ' txtZip sits directly on the form, so its Bounds are in form client coordinates and the
        ' form converts them to screen coordinates.
        Assert.Equal(_frm.RectangleToScreen(_frm.txtZip.Bounds).Right, popup.Left)
        Assert.InRange(popup.Height, 49, 60)
    End Sub

    <Fact>
    Public Sub ShortCutDateTakesTodaysYearAndMonth()
        FormTestHelper.UserType(_frm.txtDate, "05")
        FormTestHelper.UserKey(_frm.txtDate, Keys.Enter)
        ' Today's year and month are added in front of the typed day.
        Assert.Equal(Date.Today.ToString("yyyy/MM/") & "05", _frm.txtDate.Text)
    End Sub

    <Fact>
    Public Sub NumericChecksSignAndDigits()
        ' The minus sign is allowed because IsNumericMinus is set; the integer part of 12 has two
        ' digits and the fraction has one.
        Assert.True(Check(_frm.txtNum, "-12.5"))
        Assert.False(Check(_frm.txtNum, "1234"))
        Assert.False(Check(_frm.txtNum, "1.25"))
        ' txtNum is must-input, so an empty value fails.
        Assert.False(Check(_frm.txtNum, ""))
        ' When typing, letters are dropped and the sign and decimal point are kept.
        FormTestHelper.UserType(_frm.txtNum, "a-1x.5")
        Assert.Equal("-1.5", _frm.txtNum.Text)
    End Sub

    <Fact>
    Public Sub TypedKeysOutlastAutoCastAndTheDefaultDigitLimit()
        _frm.txtLinked.IsAutoFormat = TextBoxExBase.AutoFormatList.Numeric
        _frm.txtLinked.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.Numeric
        ' With no MaxNumericSeisu set here, all three typed digits are still accepted.
        FormTestHelper.UserType(_frm.txtLinked, "123")
        Assert.Equal("123", _frm.txtLinked.Text)
        FormTestHelper.UserClick(_frm.txtNum)
        _frm.txtLinked.IsAutoFormat = TextBoxExBase.AutoFormatList.None
        _frm.txtLinked.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.NarrowChar
        _frm.txtLinked.IsAutoCast = True
        ' The box is emptied before typing so the earlier "123" does not stay in front of the new
        ' input.
        _frm.txtLinked.Text = ""
        FormTestHelper.UserType(_frm.txtLinked, "aガ")
        ' AutoCast turns the wide "ガ" into the two half-width characters "ｶﾞ" so the NarrowChar
        ' check can pass.
        Assert.Equal("aｶﾞ", _frm.txtLinked.Text)
    End Sub

    ''' <summary>
    ''' Each row gives one check type with a passing and a failing value: 2024 is a leap year while
    ''' 2023 is not, month 13 and day 32 are out of range, and "abｃ" ends in a full-width c.
    ''' </summary>
    <Theory>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.Number, "0123", "12a")>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.NarrowChar, "abc1", "abｃ")>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.WideChar, "あいう", "あiう")>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.LowerNarrowChar, "abc", "aBc")>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.UpperNarrowChar, "ABC", "AbC")>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.DateYYYYMMDD, "2024/02/29", "2023/02/29")>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.DateYYYYMM, "2024/12", "2024/13")>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.DateYYMMDD, "24/12/31", "24/12/32")>
    <InlineData(TextBoxExBase.ErrorCheckTypeList.DateMMDD, "12/31", "13/01")>
    Public Sub EachCheckTypeTellsGoodFromBad(ByVal type As TextBoxExBase.ErrorCheckTypeList, ByVal good As String, ByVal bad As String)
        _frm.txtLinked.ErrorCheckType = type
        Assert.True(Check(_frm.txtLinked, good))
        Assert.False(Check(_frm.txtLinked, bad))
    End Sub

    <Fact>
    Public Sub PathChecksLookAtTheFileSystem()
        ' WriteCsv creates a real file under the test root, so the path checks see an existing
        ' file.
        Dim file = FormTestHelper.WriteCsv(_root, "a.csv", "x")
        _frm.txtLinked.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.FilePath
        Assert.True(Check(_frm.txtLinked, file))
        Assert.False(Check(_frm.txtLinked, Path.Combine(_root, "none.csv")))
        ' SaveFilePath accepts a file that does not exist yet, but only inside a folder that does
        ' exist.
        _frm.txtLinked.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.SaveFilePath
        Assert.True(Check(_frm.txtLinked, Path.Combine(_root, "new.csv")))
        Assert.False(Check(_frm.txtLinked, Path.Combine(_root, "none", "new.csv")))
        _frm.txtLinked.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.DirectoryPath
        Assert.True(Check(_frm.txtLinked, _root))
        ' DirectoryPath rejects the path of a file, even though that file exists.
        Assert.False(Check(_frm.txtLinked, file))
    End Sub

    <Fact>
    Public Sub RangeAndMinimumLength()
        _frm.txtLinked.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.Numeric
        _frm.txtLinked.RangeMinValue = "10"
        _frm.txtLinked.RangeMaxValue = "20"
        ' OverToDown accepts 10 and rejects 20 and 9, so the minimum is included and the maximum
        ' is not.
        _frm.txtLinked.RangeCheckType = TextBoxExBase.RangeCheckTypeList.OverToDown
        Assert.True(Check(_frm.txtLinked, "10"))
        Assert.False(Check(_frm.txtLinked, "20"))
        Assert.False(Check(_frm.txtLinked, "9"))
        ' The range is cleared so that only MinLength decides the next two results.
        _frm.txtLinked.RangeMinValue = ""
        _frm.txtLinked.RangeMaxValue = ""
        _frm.txtLinked.MinLength = 3
        Assert.False(Check(_frm.txtLinked, "12"))
        Assert.True(Check(_frm.txtLinked, "123"))
    End Sub

    <Fact>
    Public Sub ShiftJisByteLimitStopsTypingAndCutsPastes()
        FormTestHelper.UserType(_frm.txtSjis, "あいう")
        ' Typing stops once the next character would go over 4 bytes: "あい" uses 4, so "う" is
        ' refused.
        Assert.Equal("あい", _frm.txtSjis.Text)
        _frm.txtSjis.Text = "aあいう"
        ' A set Text is cut rather than refused: "a" plus "あ" is 3 bytes, and adding "い" would
        ' make 5.
        Assert.Equal("aあ", _frm.txtSjis.Text)
    End Sub

    <Fact>
    Public Sub ValueIsRememberedWhenItPassesAndComesBackOnClear()
        _frm.txtMemory.Text = "remembered"
        ' The passing check is what stores "remembered", so the later "other" is never saved.
        Assert.True(_frm.txtMemory.ErrorCheck())
        _frm.txtMemory.Text = "other"
        _frm.MyControlClear(_frm)
        Assert.Equal("remembered", _frm.txtMemory.Text)
        ' The stored value is kept in a file under a key of the form name and the control name.
        Assert.Contains("ControlsForm.txtMemory", File.ReadAllText(_frm.SharedInfo.ControlValueManagementPath))
        ' Controls without value management are cleared to empty.
        Assert.Equal("", _frm.txtNum.Text)
    End Sub

    ''' <summary>
    ''' Rows for the data sources; binding finds the values through the property names "Code" and
    ''' "Name".
    ''' </summary>
    Public Class Item
        Public Property Code As String
        Public Property Name As String
    End Class

    Private Sub PressSearchKey(ByVal target As Control)
        ' With the Ctrl requirement turned off, a plain F press starts the search.
        _frm.ControlSearchUseCtrlKey = False
        target.Focus()
        FormTestHelper.UserKey(target, Keys.F)
    End Sub

    <Fact>
    Public Sub SearchIconOpensTheCalendarAndWritesThePickedDate()
        ' These post a WM_LBUTTONDOWN (wParam MK_LBUTTON) and a WM_LBUTTONUP; lParam packs y into
        ' the high word and x into the low word, a point 10 px inside the label's right edge at
        ' half its height.
        Dim shown = FormTestHelper.WithDialogs(
            Sub() FormTestHelper.PostInput(_frm.lblDate, {&H201, 1, (_frm.lblDate.Height \ 2) << 16 Or (_frm.lblDate.Width - 10)},
                                                         {&H202, 0, (_frm.lblDate.Height \ 2) << 16 Or (_frm.lblDate.Width - 10)}),
            Function(f)
                Dim cal = FormTestHelper.AllControls(f).OfType(Of MonthCalendar)().First()
                ' SetDate alone does not raise DateSelected, so the protected OnDateSelected is
                ' invoked through reflection to act as a user's pick.
                cal.SetDate(New Date(2026, 12, 24))
                GetType(MonthCalendar).GetMethod("OnDateSelected", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .Invoke(cal, New Object() {New DateRangeEventArgs(New Date(2026, 12, 24), New Date(2026, 12, 24))})
                Return True
            End Function)
        ' Only the calendar dialog is expected to open.
        Assert.Single(shown)
        Assert.Equal("2026/12/24", _frm.txtDate.Text)
    End Sub

    <Fact>
    Public Sub SearchKeyOpensThePickListAndWritesTheChosenValue()
        _frm.txtLinked.ControlSearchMode = ControlSearchModeList.EasySearch
        With _frm.txtLinked.EasySearchParams
            .SearchDataSource = New List(Of Item) From {New Item With {.Code = "A1", .Name = "東京"}, New Item With {.Code = "B2", .Name = "大阪"}}
            .SearchItems.Add(New EasySearchWindowParamItems With {.DataPropertyName = "Code", .Text = "コード"})
            .SearchItems.Add(New EasySearchWindowParamItems With {.DataPropertyName = "Name", .Text = "名称"})
            ' ResultMember picks which column of the chosen row is written back.
            .ResultMember = "Code"
        End With
        Dim shown = FormTestHelper.WithDialogs(Sub() PressSearchKey(_frm.txtLinked),
                                               Function(f)
                                                   ' Typing "大" into the dialog's first text box
                                                   ' filters the list down to 大阪, so selecting writes
                                                   ' its Code, B2.
                                                   FormTestHelper.AllControls(f).OfType(Of TextBox)().First().Text = "大"
                                                   Return FormTestHelper.ClickButton(f, "選択")
                                               End Function)
        Assert.Contains("東京", Assert.Single(shown))
        Assert.Equal("B2", _frm.txtLinked.Text)
    End Sub

    <Fact>
    Public Sub UserSearchRaisesTheEventAndFileSearchOpensTheDialog()
        Dim raised = 0
        ' UserSearch does not open a dialog; it raises this event once for each search.
        AddHandler _frm.txtLinked.UserControlSearch, Sub(s, e) raised += 1
        _frm.txtLinked.ControlSearchMode = ControlSearchModeList.UserSearch
        _frm.txtLinked.ControlSearchExcute()
        Assert.Equal(1, raised)
        Dim csv = FormTestHelper.WriteCsv(_root, "picked.csv", "x")
        _frm.txtLinked.ControlSearchMode = ControlSearchModeList.OpenFileSearchForCsv
        FormTestHelper.WithDialogs(Sub() _frm.txtLinked.ControlSearchExcute(),
                                   Function(f)
                                       ' The file name combo is found by its vertical alignment
                                       ' with the "File name" label, within 10 px, so this depends
                                       ' on an English dialog.
                                       Dim label = FormTestHelper.AllControls(f).OfType(Of Label)().First(Function(l) l.Text.StartsWith("File name"))
                                       FormTestHelper.AllControls(f).OfType(Of ComboBox)().First(Function(c) Math.Abs(c.Top - label.Top) < 10).Text = csv
                                       Return FormTestHelper.ClickButton(f, "Open")
                                   End Function)
        Assert.Equal(csv, _frm.txtLinked.Text)
    End Sub

    <Fact>
    Public Sub ComboMustSelectModesAndListMatch()
        ' Index 0 is the empty item, which TopIndexError rejects.
        _frm.cmb.SelectedIndex = 0
        Assert.False(_frm.cmb.ErrorCheck())
        _frm.cmb.SelectedIndex = 1
        Assert.True(_frm.cmb.ErrorCheck())
        ' In this mode text is required, and text not found in the list is an error.
        _frm.cmb.MustInputType = ComboBoxExBase.MustInputTypeList.MustInputText
        _frm.cmb.UnMatchListError = True
        FormTestHelper.UserType(_frm.cmb, "名古屋")
        Assert.False(_frm.cmb.ErrorCheck())
        _frm.cmb.SelectedIndex = 2
        Assert.True(_frm.cmb.ErrorCheck())
        _frm.cmb.Text = ""
        ' Empty text fails even though the combo is not in TopIndexError mode.
        Assert.False(_frm.cmb.ErrorCheck())
    End Sub

    <Fact>
    Public Sub ComboColumnsLinksAndClear()
        _frm.cmb.Items.Clear()
        _frm.cmb.IsMultiColumn = True
        _frm.cmb.DrawMode = DrawMode.OwnerDrawFixed
        _frm.cmb.MultiColumnSetting1.DisplayMember = "Code"
        _frm.cmb.MultiColumnSetting2.DisplayMember = "Name"
        _frm.cmb.DisplayMember = "Name"
        _frm.cmb.ValueMember = "Code"
        ' ValueMemberToText copies the selected row's Code into txtLinked on each change of
        ' selection.
        _frm.cmb.ChangeItemLinkSetting.Add(New ComboChangeItemLinkSetting With {
            .LinkAction = ComboChangeItemLinkSetting.LinkActionList.ValueMemberToText, .LinkControl = _frm.txtLinked})
        _frm.cmb.DataSource = New List(Of Item) From {New Item With {.Code = "", .Name = ""}, New Item With {.Code = "A1", .Name = "東京"}, New Item With {.Code = "B2", .Name = "大阪"}}
        ' Index 2 is the 大阪 row, so the first column is B2 and the second is 大阪.
        _frm.cmb.SelectedIndex = 2
        Assert.Equal("B2", _frm.cmb.SelectedMultiColumnText1())
        Assert.Equal("大阪", _frm.cmb.SelectedMultiColumnText2())
        Assert.Equal("B2", _frm.txtLinked.Text)
        ' The list is opened and closed once, with DoEvents in between, so the owner-drawn
        ' dropdown is painted.
        _frm.cmb.DroppedDown = True
        Application.DoEvents()
        _frm.cmb.DroppedDown = False
        _frm.cmb.ClearType = ComboBoxExBase.ClearTypeList.UserSelect
        ' UserSelect clears to the item whose value is A1, which shows 東京.
        _frm.cmb.ClearValue = "A1"
        _frm.cmb.ControlClear()
        Assert.Equal("東京", _frm.cmb.Text)
        ' TopItem clears to index 0.
        _frm.cmb.ClearType = ComboBoxExBase.ClearTypeList.TopItem
        _frm.cmb.ControlClear()
        Assert.Equal(0, _frm.cmb.SelectedIndex)
    End Sub

    <Fact>
    Public Sub CheckedListKeysMustCheckSelectAllAndClear()
        _frm.clb.ItemAdd("k1", "一")
        _frm.clb.ItemAdd("k2", "二")
        ' No item is checked yet, and IsMustChecked makes that an error.
        Assert.False(_frm.clb.ErrorCheck())
        _frm.clb.SetItemCheckStateKey("k2", CheckState.Checked)
        Assert.True(_frm.clb.ErrorCheck())
        Assert.Equal(CheckState.Checked, _frm.clb.GetItemCheckStateKey("k2"))
        ' Items are looked up and returned by the keys given in ItemAdd, not by their display
        ' text.
        Assert.Equal({"k2"}, _frm.clb.GetAllItemCheckState(CheckState.Checked).Cast(Of Object)().ToArray())
        ' OnKeyDown is protected, so Ctrl+A is sent through reflection.
        Dim ctrlA = Sub() GetType(CheckedListBox).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                              .Invoke(_frm.clb, New Object() {New KeyEventArgs(Keys.Control Or Keys.A)})
        ' The first Ctrl+A checks every item, and the second unchecks them all.
        ctrlA()
        Assert.True(_frm.clb.IsAllItemCheckState(CheckState.Checked))
        ctrlA()
        Assert.True(_frm.clb.IsAllItemCheckState(CheckState.Unchecked))
        ' CheckedAll makes a clear check every item rather than uncheck them.
        _frm.clb.ClearType = CheckedListBoxExBase.ClearTypeList.CheckedAll
        _frm.clb.ControlClear()
        Assert.True(_frm.clb.IsAllItemCheckState(CheckState.Checked))
    End Sub

    <Fact>
    Public Sub ButtonKeysAndEnterMoveClick()
        Dim clicks = 0
        AddHandler _frm.btn.Click, Sub(s, e) clicks += 1
        ' F5 pressed in another control clicks the button through the form's key preview.
        FormTestHelper.UserKey(_frm.txtLinked, Keys.F5)
        Assert.Equal(1, clicks)
        ' Once Ctrl is required, a plain F5 adds no click.
        _frm.btn.OnClickCtrlKey = True
        FormTestHelper.UserKey(_frm.txtLinked, Keys.F5)
        Assert.Equal(1, clicks)
        _frm.btn.IsEnterKeyMoveClick = True
        ' An item is checked so that clb's must-check passes; Enter from clb (TabIndex 7) then
        ' moves to the button (TabIndex 8) and clicks it.
        _frm.clb.ItemAdd("k1", "一")
        _frm.clb.SetItemCheckStateKey("k1", CheckState.Checked)
        _frm.clb.Focus()
        FormTestHelper.UserKey(_frm.clb, Keys.Enter)
        Assert.Equal(2, clicks)
    End Sub

    <Fact>
    Public Sub ModalWaitWindowShowsProgressAndTakesCancel()
        ' The wait window is modal and is open while the Click handler runs, so the handler can
        ' find it among the open forms.
        _frm.btn.ShowWaitWindow = ButtonExBase.ShowWaitWindowList.DispForMainJobIsMain
        _frm.WaitWinSetting.ShowCancelButton = True
        _frm.WaitWinSetting.ShowProgressBar = True
        Dim seen As String = Nothing
        Dim cancelled As Boolean
        AddHandler _frm.btn.Click, Sub(s, e)
                                       Dim w = Application.OpenForms.OfType(Of WaitWindow)().Single()
                                       _frm.btn.WaitWindowMessage = "処理中です"
                                       _frm.btn.WaitWindowSetPgBarMaximum(2)
                                       ' After the maximum is set to 2, the call without an
                                       ' argument moves the bar on by one, giving "1/2".
                                       _frm.btn.WaitWindowSetPgBarMaximum()
                                       seen = w.Message & " " & w.MyProgressBar.Value & "/" & w.MyProgressBar.Maximum
                                       Assert.False(_frm.btn.WaitWindowCancel)
                                       ' The cancel button sets WaitWindowCancel, which the
                                       ' handler reads after the click.
                                       FormTestHelper.ClickButton(w, "キャンセル")
                                       cancelled = _frm.btn.WaitWindowCancel
                                   End Sub
        _frm.btn.PerformClick()
        Assert.Equal("処理中です 1/2", seen)
        Assert.True(cancelled)
        ' The wait window is expected to be closed once the click is done.
        Assert.Empty(Application.OpenForms.OfType(Of WaitWindow)())
    End Sub

    <Fact>
    Public Sub FolderIsRememberedPerAccessKeyAndLinkControl()
        Using dlg As New FolderBrowserDialogEx With {.FolderPathAccessKey = "K", .FolderPathLinkControl = _frm.txtLinked}
            _frm.txtLinked.Text = _root
            ' The link control's text is saved under access key "K" and read back into the same
            ' control.
            dlg.SaveFolderSetting()
            _frm.txtLinked.Text = ""
            dlg.ReadFileSetting()
            Assert.Equal(_root, _frm.txtLinked.Text)
        End Using
        Using other As New FolderBrowserDialogEx With {.FolderPathAccessKey = "L", .FolderPathLinkControl = _frm.txtLinked}
            ' No folder has been saved under key "L", so reading it leaves the box empty.
            other.ReadFileSetting()
            Assert.Equal("", _frm.txtLinked.Text)
        End Using
    End Sub

End Class
