Imports Norroto.West.Core.Intfs

Namespace Norroto.West.Core.Print
    ''' <summary>
    ''' 部数、丁合、印刷するページ(すべて、表示中のページ、範囲)を指定して印刷させる画面です。
    ''' </summary>
    Public Class PrintOrderDialog
        Inherits Form

        ''' <summary>
        ''' Receives the PrintOrderSetting when the user confirms. Its return value decides whether
        ''' the dialog closes.
        ''' </summary>
        Private ReadOnly _mng As IPrintOrderDialogMngArgs
        ''' <summary>
        ''' The page shown in the preview when the dialog opened. It becomes both ends of the range
        ''' when the current page option is chosen.
        ''' </summary>
        Private ReadOnly _nowPage As Integer
        ''' <summary>
        ''' Copies are limited to 1 through 999, and CInt in OkClick is therefore always within
        ''' range.
        ''' </summary>
        Private ReadOnly _numCopies As New NumericUpDown With {.Minimum = 1, .Maximum = 999, .Value = 1}
        Private ReadOnly _chkCollate As New CheckBox With {.Text = "部単位で印刷", .Checked = True}
        ''' <summary>
        ''' The three radio buttons share the form as their container, so exactly one of all pages,
        ''' current page or range is checked.
        ''' </summary>
        Private ReadOnly _rdoAll As New RadioButton With {.Text = "すべて", .Checked = True}
        Private ReadOnly _rdoNow As New RadioButton With {.Text = "現在のページ"}
        Private ReadOnly _rdoRange As New RadioButton With {.Text = "ページ指定"}
        Private ReadOnly _numFrom As New NumericUpDown With {.Minimum = 1}
        Private ReadOnly _numTo As New NumericUpDown With {.Minimum = 1}
        Private ReadOnly _btnOk As New Button With {.Text = "印刷"}
        Private ReadOnly _btnCancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}

        Public Sub New(ByVal mng As IPrintOrderDialogMngArgs, ByVal nowPage As Integer, ByVal totalPage As Integer)
            _mng = mng
            _nowPage = nowPage
            Me.Text = "印刷"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(320, 200)
            ' Math.Max keeps Maximum no lower than the Minimum of 1. Example: totalPage 0 gives a
            ' range of 1..1, and 7 gives 1..7.
            _numFrom.Maximum = Math.Max(1, totalPage)
            _numTo.Maximum = Math.Max(1, totalPage)
            ' The To box starts at the last page, so choosing the range option without edits
            ' covers the whole document.
            _numTo.Value = Math.Max(1, totalPage)
            Me.Controls.Add(New Label With {.Text = "部数", .Location = New Point(12, 15), .AutoSize = True})
            _numCopies.SetBounds(80, 12, 70, 24)
            _chkCollate.SetBounds(170, 12, 140, 24)
            _rdoAll.SetBounds(12, 48, 120, 24)
            _rdoNow.SetBounds(12, 76, 120, 24)
            _rdoRange.SetBounds(12, 104, 100, 24)
            _numFrom.SetBounds(120, 104, 70, 24)
            Me.Controls.Add(New Label With {.Text = "～", .Location = New Point(196, 107), .AutoSize = True})
            _numTo.SetBounds(220, 104, 70, 24)
            _btnOk.SetBounds(126, 160, 88, 28)
            _btnCancel.SetBounds(220, 160, 88, 28)
            Me.Controls.AddRange(New Control() {_numCopies, _chkCollate, _rdoAll, _rdoNow, _rdoRange, _numFrom, _numTo, _btnOk, _btnCancel})
            Me.AcceptButton = _btnOk
            Me.CancelButton = _btnCancel
            ' The print button has no DialogResult of its own, so the form closes only when
            ' OkClick sets one after a successful print.
            AddHandler _btnOk.Click, AddressOf OkClick
        End Sub

        Private Sub OkClick(ByVal sender As Object, ByVal e As EventArgs)
            ' A new setting defaults to AllPage, so leaving all pages checked needs no branch
            ' below.
            Dim setting As New PrintOrderSetting
            setting.NCopies = CInt(_numCopies.Value)
            setting.isCollated = _chkCollate.Checked
            If _rdoNow.Checked Then
                setting.PrintPageRange = PrintOrderSetting.PrintPageRangeList.OrderPage
                ' Example: opened on page 3, this produces OrderPage with both start and end set
                ' to 3.
                setting.OrderPageStart = _nowPage
                setting.OrderPageEnd = _nowPage
            ElseIf _rdoRange.Checked Then
                setting.PrintPageRange = PrintOrderSetting.PrintPageRangeList.OrderPage
                setting.OrderPageStart = CInt(_numFrom.Value)
                setting.OrderPageEnd = CInt(_numTo.Value)
            End If
            ' When printing reports False, the dialog stays open, so the user can change the order
            ' or cancel.
            If _mng.PrintForDialog(setting) Then
                Me.DialogResult = DialogResult.OK
            End If
        End Sub

    End Class
End Namespace
