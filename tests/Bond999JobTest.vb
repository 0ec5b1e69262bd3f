Imports System.IO
Imports CalviRex

''' <summary>
''' Tests in the same xUnit collection never run in parallel with each other, so the forms and
''' dialogs opened here do not overlap.
''' </summary>
<Collection("Forms")>
Public Class Bond999JobTest
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own data root; the first test shows the form creating its
    ''' folders under it when the constructor opens it.
    ''' </summary>
    Private ReadOnly _root As String = FormTestHelper.NewDataRoot()
    Private ReadOnly _frm As Bond999

    Public Sub New()
        _frm = FormTestHelper.OpenEditor()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _frm.SharedInfo.MyExHandler = Nothing
        If Not _frm.IsDisposed Then _frm.Dispose()
    End Sub

    Private Sub Extract(ByVal text As String)
        ' Writes the CSV under the data root, puts its path in the import field and clicks the
        ' extract button as a user would.
        _frm.txtImport.Text = FormTestHelper.WriteCsv(_root, "sample.csv", text)
        _frm.btnFnc21.PerformClick()
    End Sub

    Private Function GridText() As String
        ' Rows join with "/" and cells with ","; the new-row placeholder is skipped and
        ' Convert.ToString turns Nothing into "", so a short row shows an empty last field, as in
        ' "a,b,/c,d,e".
        Return String.Join("/", _frm.dgvCsv.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow) _
            .Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) Convert.ToString(c.Value)))))
    End Function

    Private Function Answer(ByVal action As Action, ParamArray buttons As String()) As List(Of String)
        ' Runs the action while each dialog shown is answered by clicking a button with one of the
        ' given captions, which are listed in both Japanese and English; tests count the returned
        ' list and search it for message text.
        Return FormTestHelper.WithDialogs(action, Function(f) FormTestHelper.ClickButton(f, buttons))
    End Function

    <Fact>
    Public Sub StartOpensTheFileAreaWithTheVersion()
        ' Opening the form creates the user-setting and master folders under the data root.
        Assert.True(Directory.Exists(Path.Combine(_root, "GaldenexSystem", "SlipPrintSystem", "UserSetting")))
        Assert.True(Directory.Exists(Path.Combine(_root, "GaldenexSystem", "SlipPrintSystem", "MasterPack")))
        Assert.Equal(My.Application.Info.Version.ToString(), _frm.lblVersion.Text)
        Assert.True(_frm.pnlHead.Enabled)
        Assert.False(_frm.pnlBody.Enabled)
        Assert.True(_frm.btnFnc21.Enabled)
        Assert.False(_frm.btnFnc01.Enabled)
        ' The second search hint is found by name anywhere in the control tree; it is visible only
        ' for a form opened with SetVisibleSearchButton set True.
        Dim hint = Function(f As Bond999) FormTestHelper.AllControls(f).First(Function(c) c.Name = "lblSearchInfo2").Visible
        Assert.False(hint(_frm))
        Using second = FormTestHelper.OpenEditor(Sub(f) f.SetVisibleSearchButton = True)
            second.SharedInfo.MyExHandler = Nothing
            Assert.True(hint(second))
        End Using
    End Sub

    <Fact>
    Public Sub ChangeOpensTheFileDialogAndPutsThePathInTheField()
        Dim csv = FormTestHelper.WriteCsv(_root, "chosen.csv", "a" & vbCrLf)
        FormTestHelper.WithDialogs(Sub() _frm.btnImport.PerformClick(),
                                   Function(f)
                                       ' The file dialog is driven through its controls: the combo
                                       ' box level with the "File name" label takes the path, then
                                       ' Open is clicked.
                                       Dim label = FormTestHelper.AllControls(f).OfType(Of Label)().First(Function(l) l.Text.StartsWith("File name"))
                                       FormTestHelper.AllControls(f).OfType(Of ComboBox)().First(Function(c) Math.Abs(c.Top - label.Top) < 10).Text = csv
                                       Return FormTestHelper.ClickButton(f, "Open", "開く")
                                   End Function)
        Assert.Equal(csv, _frm.txtImport.Text)
    End Sub

    <Fact>
    Public Sub ExtractFillsTheGridAndMovesToTheBody()
        ' The quoted field keeps its comma, so row 2 has two cells; column headers are numbers,
        ' and the first CSV line stays a data row.
        Extract("名前,住所" & vbCrLf & "山田,""東京,千代田""" & vbCrLf)
        Assert.Equal("名前,住所/山田,東京,千代田", GridText())
        Assert.Equal(New String() {"1", "2"}, _frm.dgvCsv.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText).ToArray())
        Assert.False(_frm.pnlHead.Enabled)
        Assert.True(_frm.pnlBody.Enabled)
        Assert.True(_frm.btnFnc01.Enabled)
        ' A later record with more fields adds the columns it needs.
        _frm.btnFnc09.PerformClick()
        ' btnFnc09 returned to the header first; the shorter first row is padded out to the three
        ' columns.
        Extract("a,b" & vbCrLf & "c,d,e" & vbCrLf)
        Assert.Equal("a,b,/c,d,e", GridText())
    End Sub

    <Fact>
    Public Sub ExtractedPathComesBackAtTheNextStartAndAfterClear()
        Extract("a,b" & vbCrLf)
        Dim path = _frm.txtImport.Text
        ' The extracted path is remembered, so a newly opened editor starts with it.
        Using second = FormTestHelper.OpenEditor()
            second.SharedInfo.MyExHandler = Nothing
            Assert.Equal(path, second.txtImport.Text)
        End Using
        _frm.btnFnc09.PerformClick()
        Assert.True(_frm.pnlHead.Enabled)
        _frm.txtImport.Text = "other"
        ' Clearing from the header again puts the remembered path back over the typed text.
        _frm.btnFnc09.PerformClick()
        Assert.Equal(path, _frm.txtImport.Text)
    End Sub

    <Fact>
    Public Sub OutputWritesEveryFieldQuotedBesideTheInput()
        ' The second field of row 2 holds an escaped quote pair; the output quotes every field and
        ' doubles embedded quotes again, written in Shift_JIS beside the input.
        Extract("名前,住所" & vbCrLf & "山田,""東京,""""千代田""""""" & vbCrLf)
        Dim seen = Answer(Sub() _frm.btnFnc01.PerformClick(), "はい", "Yes", "OK")
        Assert.Equal(2, seen.Count)
        Dim result = Path.Combine(_root, "【結果】sample.csv")
        Assert.Equal("""名前"",""住所""" & vbCrLf & """山田"",""東京,""""千代田""""""" & vbCrLf,
                     File.ReadAllText(result, FormTestHelper.Sjis))
    End Sub

    <Fact>
    Public Sub OutputStopsWhenTheQuestionIsAnsweredNo()
        Extract("a" & vbCrLf)
        Answer(Sub() _frm.btnFnc01.PerformClick(), "いいえ", "No")
        ' Answering No leaves no result file behind.
        Assert.False(File.Exists(Path.Combine(_root, "【結果】sample.csv")))
    End Sub

    <Fact>
    Public Sub CharacterCodeDetectionShowsNameAndCodePage()
        Dim text = String.Concat(Enumerable.Repeat("お届け先マスタ,東京都千代田区丸の内一丁目,電話番号" & vbCrLf, 8))
        _frm.txtImport.Text = Path.Combine(_root, "utf8.csv")
        ' Written without a byte order mark, so code page 65001 must come from the detector
        ' reading the bytes.
        File.WriteAllText(_frm.txtImport.Text, text, New Text.UTF8Encoding(False))
        Dim shown = Answer(Sub() _frm.btnFnc03.PerformClick(), "OK")
        Assert.Contains("[コードページ] : 65001", Assert.Single(shown))
        _frm.txtImport.Text = Path.Combine(_root, "missing.csv")
        ' A missing file shows one message naming the problem instead of a result.
        shown = Answer(Sub() _frm.btnFnc03.PerformClick(), "閉じる")
        Assert.Contains("ファイルが存在しません", Assert.Single(shown))
    End Sub

    <Fact>
    Public Sub ControlCharacterSearchMarksCellsAndListsThem()
        ' The tab sits in row 1, column 2 at character 2 and ChrW(1) in row 2, column 1 at
        ' character 2; the message counts all three from 1 and adds the character code.
        Extract("ab,c" & ChrW(9) & "d" & vbCrLf & "e" & ChrW(1) & ",f" & vbCrLf)
        Dim seen = Answer(Sub() _frm.btnFnc04.PerformClick(), "閉じる")
        Assert.Single(seen)
        Dim text = seen(0)
        Assert.Contains("行:1 列:2 文字の場所:2 文字コード:9", text)
        Assert.Contains("行:2 列:1 文字の場所:2 文字コード:1", text)
        ' The indexer is (column, row), so this is the tab's cell, while its neighbour stays
        ' unmarked.
        Assert.Equal(Color.Red, _frm.dgvCsv(1, 0).Style.BackColor)
        Assert.NotEqual(Color.Red, _frm.dgvCsv(0, 0).Style.BackColor)
    End Sub

    <Fact>
    Public Sub ControlCharacterSearchShowsNothingForACleanFile()
        Extract("a,b" & vbCrLf)
        ' With no control characters no dialog is shown at all.
        Assert.Empty(Answer(Sub() _frm.btnFnc04.PerformClick(), "閉じる"))
    End Sub

    <Fact>
    Public Sub RowsAndColumnsAreAddedDeletedAndRenumbered()
        Extract("a,b,c" & vbCrLf & "d,e,f" & vbCrLf)
        _frm.dgvCsv.CurrentCell = _frm.dgvCsv(1, 1)
        ' btnFnc05 inserts a blank row above the current row, and btnFnc06 below deletes the
        ' current row.
        _frm.btnFnc05.PerformClick()
        Assert.Equal("a,b,c/,,/d,e,f", GridText())
        _frm.dgvCsv.CurrentCell = _frm.dgvCsv(0, 1)
        _frm.btnFnc06.PerformClick()
        Assert.Equal("a,b,c/d,e,f", GridText())
        _frm.dgvCsv.CurrentCell = _frm.dgvCsv(1, 0)
        ' btnFnc08 deletes the current column, and the headers are renumbered so they stay 1 to n.
        _frm.btnFnc08.PerformClick()
        Assert.Equal("a,c/d,f", GridText())
        Assert.Equal(New String() {"1", "2"}, _frm.dgvCsv.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText).ToArray())
    End Sub

    <Fact>
    Public Sub ColumnSortCheckBoxTurnsSortingOnAndOff()
        Extract("a,b" & vbCrLf)
        _frm.chkColumnSort.Checked = True
        Assert.All(_frm.dgvCsv.Columns.Cast(Of DataGridViewColumn)(), Sub(c) Assert.Equal(DataGridViewColumnSortMode.Automatic, c.SortMode))
        _frm.chkColumnSort.Checked = False
        Assert.All(_frm.dgvCsv.Columns.Cast(Of DataGridViewColumn)(), Sub(c) Assert.Equal(DataGridViewColumnSortMode.NotSortable, c.SortMode))
        ' The columns made again by F11 follow the box too.
        _frm.btnFnc11.PerformClick()
        Assert.All(_frm.dgvCsv.Columns.Cast(Of DataGridViewColumn)(), Sub(c) Assert.Equal(DataGridViewColumnSortMode.NotSortable, c.SortMode))
    End Sub

    <Fact>
    Public Sub ASortedGridDeletesTheRowUnderTheCursorAndIsExtractedAgain()
        Extract("c,3" & vbCrLf & "a,1" & vbCrLf & "b,2" & vbCrLf)
        _frm.chkColumnSort.Checked = True
        _frm.dgvCsv.Sort(_frm.dgvCsv.Columns(0), ComponentModel.ListSortDirection.Ascending)
        _frm.dgvCsv.CurrentCell = _frm.dgvCsv(0, 0)
        ' After sorting, grid row 0 shows a, so deleting there removes a though it was the file's
        ' second line.
        _frm.btnFnc06.PerformClick()
        Assert.Equal("b,2/c,3", GridText())
        _frm.btnFnc09.PerformClick()
        ' Clearing and extracting again reloads the file in its own order, so the sort and the
        ' deletion are gone.
        _frm.btnFnc21.PerformClick()
        Assert.Equal("c,3/a,1/b,2", GridText())
        ' The box is still checked, so the columns of the new extraction sort.
        Assert.All(_frm.dgvCsv.Columns.Cast(Of DataGridViewColumn)(), Sub(c) Assert.Equal(DataGridViewColumnSortMode.Automatic, c.SortMode))
    End Sub

    <Fact>
    Public Sub ASortedGridMarksAndInsertsAtTheRowsItShows()
        Extract("c,3" & vbCrLf & "a,1" & ChrW(7) & vbCrLf & "b,2" & vbCrLf)
        _frm.chkColumnSort.Checked = True
        _frm.dgvCsv.Sort(_frm.dgvCsv.Columns(0), ComponentModel.ListSortDirection.Ascending)
        Dim seen = Answer(Sub() _frm.btnFnc04.PerformClick(), "閉じる")
        ' The message gives the file row, 2 for "a,1", while after sorting that record is grid row
        ' 0, which is where the red mark goes.
        Assert.Contains("行:2 列:2", Assert.Single(seen))
        Assert.Equal("a", _frm.dgvCsv(0, 0).Value)
        Assert.Equal(Color.Red, _frm.dgvCsv(1, 0).Style.BackColor)
        Assert.NotEqual(Color.Red, _frm.dgvCsv(1, 1).Style.BackColor)
        ' The cursor on c (grid row 3, table row 1): the blank row goes before c in the output.
        _frm.dgvCsv.CurrentCell = _frm.dgvCsv(0, 2)
        _frm.btnFnc05.PerformClick()
        Answer(Sub() _frm.btnFnc01.PerformClick(), "はい", "Yes", "OK")
        ' The output keeps file order, not sort order, with the blank row before c.
        Assert.Equal(""""",""""" & vbCrLf & """c"",""3""" & vbCrLf & """a"",""1" & ChrW(7) & """" & vbCrLf & """b"",""2""" & vbCrLf,
                     File.ReadAllText(Path.Combine(_root, "【結果】sample.csv"), FormTestHelper.Sjis))
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        _frm.btnFnc12.PerformClick()
        ' btnFnc12 hides the form.
        Assert.False(_frm.Visible)
    End Sub

    <Fact>
    Public Sub ToolStripMovesAndDeletesRows()
        Extract("a" & vbCrLf & "b" & vbCrLf & "c" & vbCrLf)
        Dim strip = _frm.tsgLog
        ' Navigator buttons are found by name on the first ToolStrip inside tsgLog.
        Dim button = Function(name As String) FormTestHelper.AllControls(strip).OfType(Of ToolStrip)().First().Items(name)
        button("tsbNext").PerformClick()
        button("tsbNext").PerformClick()
        button("tsbPrevious").PerformClick()
        ' Next, Next, Previous leaves the cursor on row 1.
        Assert.Equal(1, _frm.dgvCsv.CurrentCell.RowIndex)
        Answer(Sub() button("tsbDelete").PerformClick(), "はい", "Yes")
        Assert.Equal("a/c", GridText())
        button("tsbFirst").PerformClick()
        Assert.Equal(0, _frm.dgvCsv.CurrentCell.RowIndex)
        button("tsbLast").PerformClick()
        ' Last stops on the final data row, just before the new-row placeholder.
        Assert.Equal(_frm.dgvCsv.NewRowIndex - 1, _frm.dgvCsv.CurrentCell.RowIndex)
    End Sub

    <Fact>
    Public Sub ToolStripExportsTheGridToTheChosenFile()
        Extract("名前,住所" & vbCrLf & "山田,東京" & vbCrLf)
        ' The added button column is left out of the file, which starts with a line of column
        ' numbers.
        _frm.dgvCsv.Columns.Add(New DataGridViewButtonColumn With {.HeaderText = "ボタン"})
        Dim target = Path.Combine(_root, "export.csv")
        Dim strip = FormTestHelper.AllControls(_frm.tsgLog).OfType(Of ToolStrip)().First()
        Dim seen = FormTestHelper.WithDialogs(Sub() strip.Items("tsbSaveCsv").PerformClick(),
                                              Function(f)
                                                  ' FirstOrDefault because one of the two dialogs has
                                                  ' no file name field; for that one only a button is
                                                  ' clicked.
                                                  Dim label = FormTestHelper.AllControls(f).OfType(Of Label)().FirstOrDefault(Function(l) l.Text.StartsWith("File name"))
                                                  If label IsNot Nothing Then
                                                      FormTestHelper.AllControls(f).OfType(Of ComboBox)().First(Function(c) Math.Abs(c.Top - label.Top) < 10).Text = target
                                                  End If
                                                  Return FormTestHelper.ClickButton(f, "Save", "保存", "OK")
                                              End Function)
        Assert.Equal(2, seen.Count)
        Assert.Equal("""1"",""2""" & vbCrLf & """名前"",""住所""" & vbCrLf & """山田"",""東京""" & vbCrLf,
                     File.ReadAllText(target, FormTestHelper.Sjis))
    End Sub

    <Fact>
    Public Sub AnErrorInAButtonHandlerIsLoggedAndShown()
        _frm.txtImport.Text = Path.Combine(_root, "missing.csv")
        ' Extracting a missing file fails inside the click handler; the error is shown once with
        ' the file name and logged with its exception type.
        Dim seen = Answer(Sub() FormTestHelper.UserClick(_frm.btnFnc21), "OK")
        Assert.Contains("missing.csv", Assert.Single(seen))
        Dim log = File.ReadAllText(_frm.SharedInfo.GetAppDataRoot() & "\NorrotoSystemError.log")
        Assert.Contains("FileNotFoundException", log)
        ' A framework exception is logged only when it asks to be.
        For Each isLog In {False, True}
            ' BaseException carries its own log flag: the handler shows both, but only the True
            ' one reaches the log.
            Dim ex As New Norroto.West.Core.Exceptions.BaseException("isLog=" & isLog, isLog)
            Assert.Contains("isLog=" & isLog, Assert.Single(Answer(Sub() _frm.SharedInfo.MyExHandler.OnThreadException(Nothing, New Threading.ThreadExceptionEventArgs(ex)), "OK")))
        Next
        log = File.ReadAllText(_frm.SharedInfo.GetAppDataRoot() & "\NorrotoSystemError.log")
        Assert.DoesNotContain("isLog=False", log)
        Assert.Contains("isLog=True", log)
    End Sub

End Class
