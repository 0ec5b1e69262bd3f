Imports Norroto.West.Core.Utility

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 汎用の簡易検索画面です。EsParamsの検索データソースをキーワードで絞り込んで一覧表示し、
    ''' 選択した項目の結果メンバの値をEsParamsのResultSelectValueへ、取り消した場合はIsSearchCancel=Trueを書き戻します。
    ''' </summary>
    Public Class EasySearchWindow
        Inherits Form

        Private ReadOnly _txtKeyWord As New TextBox
        Private ReadOnly _grid As New DataGridView
        Private ReadOnly _btnOk As New Button
        Private ReadOnly _btnCancel As New Button
        ''' <summary>
        ''' Every item of the data source, loaded once in OnLoad; FillGrid filters this list on each
        ''' keystroke.
        ''' </summary>
        Private _items As New List(Of Object)

        ''' <summary>
        ''' Must be set before the form loads. OnLoad reads it, and the results are written back
        ''' into the same object.
        ''' </summary>
        Public Property EsParams As EasySearchWindowParams

        Public Sub New()
            Me.Text = "検索"
            Me.ClientSize = New Size(480, 360)
            Me.StartPosition = FormStartPosition.CenterParent
            Me.KeyPreview = True
            _txtKeyWord.SetBounds(12, 12, 456, 24)
            _grid.SetBounds(12, 42, 456, 270)
            _grid.ReadOnly = True
            _grid.AllowUserToAddRows = False
            _grid.AllowUserToDeleteRows = False
            _grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            _grid.MultiSelect = False
            _grid.AutoGenerateColumns = False
            _grid.RowHeadersVisible = False
            _btnOk.SetBounds(280, 320, 90, 28)
            _btnOk.Text = "選択"
            _btnCancel.SetBounds(378, 320, 90, 28)
            _btnCancel.Text = "キャンセル"
            ' Enter presses the select button and Esc presses the cancel button.
            Me.AcceptButton = _btnOk
            Me.CancelButton = _btnCancel
            Me.Controls.AddRange(New Control() {_txtKeyWord, _grid, _btnOk, _btnCancel})
            ' Every text change rebuilds the grid from _items.
            AddHandler _txtKeyWord.TextChanged, Sub(s, e) FillGrid()
            ' RowIndex is -1 on the header row, so double-clicking a header selects nothing.
            AddHandler _grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then SelectCurrent()
            AddHandler _btnOk.Click, Sub(s, e) SelectCurrent()
            AddHandler _btnCancel.Click, Sub(s, e) Me.Close()
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            ' Starts as cancelled and only SelectCurrent sets it False, so closing by Esc, the
            ' cancel button or the title bar reports a cancel.
            EsParams.IsSearchCancel = True
            For Each item In EsParams.SearchItems
                ' One column per display member, in SearchItems order. FillGrid supplies its
                ' values in the same order, so they line up.
                If item.IsDisplayMember Then
                    Dim col As New DataGridViewTextBoxColumn
                    col.HeaderText = item.Text
                    col.Width = item.Width
                    _grid.Columns.Add(col)
                End If
            Next
            ' Only the first keyword member's ImeMode is applied.
            Dim keyItem = EsParams.SearchItems.FirstOrDefault(Function(i) i.IsKeyWordMember)
            If keyItem IsNot Nothing Then _txtKeyWord.ImeMode = keyItem.ImeMode
            ' GetList resolves a list source, such as a DataTable, to its list. A result that is
            ' not enumerable leaves _items empty.
            Dim list = ListBindingHelper.GetList(EsParams.SearchDataSource)
            If TypeOf list Is IEnumerable Then _items = CType(list, IEnumerable).Cast(Of Object)().ToList()
            FillGrid()
        End Sub

        ''' <summary>
        ''' キーワードを含む項目(キーワード対象のいずれかのメンバに含む)だけを一覧に表示します。
        ''' </summary>
        Private Sub FillGrid()
            _grid.Rows.Clear()
            Dim keyWord = _txtKeyWord.Text
            For Each obj In _items
                ' A row is kept when the keyword is empty or any keyword member's text contains
                ' it, case-sensitively: "ab" keeps "xabx" but not "AB". With no keyword members,
                ' every row is dropped once a keyword is typed.
                If keyWord.Length > 0 AndAlso Not EsParams.SearchItems.Where(Function(i) i.IsKeyWordMember) _
                    .Any(Function(i) Convert.ToString(SharedReflection.GetProperty(obj, i.DataPropertyName)).Contains(keyWord)) Then
                    Continue For
                End If
                Dim values = EsParams.SearchItems.Where(Function(i) i.IsDisplayMember) _
                    .Select(Function(i) SharedReflection.GetProperty(obj, i.DataPropertyName)).ToArray()
                Dim index = _grid.Rows.Add(values)
                ' Tag holds the source object, so SelectCurrent can return the item itself and not
                ' just the displayed values.
                _grid.Rows(index).Tag = obj
            Next
        End Sub

        Private Sub SelectCurrent()
            ' With no current row, such as an empty list after filtering, the select button does
            ' nothing and the window stays open.
            If _grid.CurrentRow Is Nothing Then Return
            Dim obj = _grid.CurrentRow.Tag
            ' An empty ResultMember falls back to DefaultResultMember.
            Dim member = If(String.IsNullOrEmpty(EsParams.ResultMember), EsParams.DefaultResultMember, EsParams.ResultMember)
            EsParams.ResultSelectDataBoundItem = obj
            EsParams.ResultSelectValue = SharedReflection.GetProperty(obj, member)
            EsParams.IsSearchCancel = False
            Me.Close()
        End Sub

    End Class
End Namespace
