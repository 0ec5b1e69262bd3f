Imports System.Drawing.Printing

Namespace Norroto.West.Core.Print
    ''' <summary>
    ''' プリンタ、用紙サイズ、給紙方法、印刷の向き、印字位置の補正を選び、OKで渡されたPrintSettingExに書き込む画面です。
    ''' </summary>
    Public Class PrintDialogEx
        Inherits Form

        ''' <summary>
        ''' The caller's settings object. OnLoad reads from it, and only OkClick writes to it, so
        ''' cancelling leaves it unchanged.
        ''' </summary>
        Private ReadOnly _setting As PrintSettingEx
        ''' <summary>
        ''' DropDownList lets the user pick only listed printers and papers, never type a name that
        ''' the printer does not report.
        ''' </summary>
        Private ReadOnly _cmbPrinter As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly _cmbPaperSize As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly _cmbPaperSource As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly _rdoPortrait As New RadioButton With {.Text = "縦", .Checked = True}
        Private ReadOnly _rdoLandscape As New RadioButton With {.Text = "横"}
        ''' <summary>
        ''' OnLoad assigns the saved corrections directly. NumericUpDown throws
        ''' ArgumentOutOfRangeException for a value outside -999 to 999, so saved values must stay
        ''' in this range.
        ''' </summary>
        Private ReadOnly _numLeftRight As New NumericUpDown With {.Minimum = -999, .Maximum = 999}
        Private ReadOnly _numTopBottom As New NumericUpDown With {.Minimum = -999, .Maximum = 999}
        Private ReadOnly _btnOk As New Button With {.Text = "OK"}
        ''' <summary>
        ''' Cancel closes the modal dialog through DialogResult without running OkClick.
        ''' </summary>
        Private ReadOnly _btnCancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}

        ''' <summary>
        ''' The mode and Program* properties are read when a printer gets selected, which first
        ''' happens inside OnLoad, so they must be set before the dialog is shown.
        ''' </summary>
        Public Property SettingModePaperSize As PrintSettingType = PrintSettingType.PrinterDefault
        Public Property SettingModePaperSource As PrintSettingType = PrintSettingType.PrinterDefault
        ''' <summary>利用者が印刷の向きを選べる場合はTrueです。</summary>
        Public Property SettingModePaperOrientation As Boolean
        ''' <summary>利用者が印字位置の補正を入力できる場合はTrueです。</summary>
        Public Property SettingModePaperMargin As Boolean
        ''' <summary>
        ''' Used only in Program mode, where SelectItem compares it with each item's Kind (the
        ''' PaperKind as Integer), not with RawKind.
        ''' </summary>
        Public Property ProgramPaperSize As PaperKind = PaperKind.A4
        Public Property ProgramPaperSource As PaperSourceKind = PaperSourceKind.FormSource
        ''' <summary>
        ''' True means landscape, as in PrintSettingEx.MyPaperOrientation.
        ''' </summary>
        Public Property ProgramPaperOrientation As Boolean

        Public Sub New(ByVal setting As PrintSettingEx)
            _setting = setting
            Me.Text = "プリンタの設定"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(400, 230)
            ' y is the top of the current row. Each control advances it by 32, giving the rows
            ' printer 12, paper size 44, source 76, orientation 108 and correction 140.
            Dim y = 12
            For Each pair In New Object() {"プリンタ", _cmbPrinter, "用紙サイズ", _cmbPaperSize, "給紙方法", _cmbPaperSource}
                ' A string becomes a label at the current y. Because y only advances after a
                ' control, each label shares the row of the control that follows it in the array.
                If TypeOf pair Is String Then
                    Me.Controls.Add(New Label With {.Text = CStr(pair), .Location = New Point(12, y + 3), .AutoSize = True})
                Else
                    CType(pair, Control).SetBounds(110, y, 278, 24)
                    Me.Controls.Add(CType(pair, Control))
                    y += 32
                End If
            Next
            Me.Controls.Add(New Label With {.Text = "印刷の向き", .Location = New Point(12, y + 3), .AutoSize = True})
            _rdoPortrait.SetBounds(110, y, 60, 24)
            _rdoLandscape.SetBounds(180, y, 60, 24)
            y += 32
            Me.Controls.Add(New Label With {.Text = "位置補正(左右/上下)", .Location = New Point(12, y + 3), .AutoSize = True})
            _numLeftRight.SetBounds(150, y, 70, 24)
            _numTopBottom.SetBounds(230, y, 70, 24)
            _btnOk.SetBounds(206, 192, 88, 28)
            _btnCancel.SetBounds(300, 192, 88, 28)
            Me.Controls.AddRange(New Control() {_rdoPortrait, _rdoLandscape, _numLeftRight, _numTopBottom, _btnOk, _btnCancel})
            Me.AcceptButton = _btnOk
            Me.CancelButton = _btnCancel
            ' The paper size and paper source lists depend on the chosen printer, so every printer
            ' change rebuilds both lists and their selections.
            AddHandler _cmbPrinter.SelectedIndexChanged, Sub(s, e) FillPrinterItems()
            AddHandler _btnOk.Click, AddressOf OkClick
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            For Each p As String In PrinterSettings.InstalledPrinters
                _cmbPrinter.Items.Add(p)
            Next
            ' Prefer the saved printer, then the system default printer (a new PrinterSettings
            ' carries its name), then the first installed printer.
            Dim index = _cmbPrinter.Items.IndexOf(_setting.MyPrinterName)
            If index < 0 Then index = _cmbPrinter.Items.IndexOf(New PrinterSettings().PrinterName)
            If index < 0 AndAlso _cmbPrinter.Items.Count > 0 Then index = 0
            ' Setting SelectedIndex raises SelectedIndexChanged, which fills the paper lists. With
            ' no printers installed, the index stays -1, so the paper combos stay empty.
            _cmbPrinter.SelectedIndex = index
            ' Outside the user-selectable mode, the program's orientation overrides the saved one.
            ' Example: with the mode False and ProgramPaperOrientation True, Landscape is checked
            ' even if Portrait was saved.
            _rdoLandscape.Checked = If(SettingModePaperOrientation, _setting.MyPaperOrientation, ProgramPaperOrientation)
            _rdoPortrait.Checked = Not _rdoLandscape.Checked
            _rdoPortrait.Enabled = SettingModePaperOrientation
            _rdoLandscape.Enabled = SettingModePaperOrientation
            _numLeftRight.Value = _setting.JustifyLeftRight
            _numTopBottom.Value = _setting.JustifyTopBottom
            _numLeftRight.Enabled = SettingModePaperMargin
            _numTopBottom.Enabled = SettingModePaperMargin
        End Sub

        ''' <summary>
        ''' 選択したプリンタの用紙サイズと給紙方法を一覧にし、設定モードに従って初期選択と入力可否を決めます。
        ''' </summary>
        Private Sub FillPrinterItems()
            _cmbPaperSize.Items.Clear()
            _cmbPaperSource.Items.Clear()
            ' Each item keeps the name, RawKind and Kind. Kind serves Program mode, while name and
            ' RawKind serve matching against the saved and default values.
            Dim ps As New PrinterSettings With {.PrinterName = CStr(_cmbPrinter.SelectedItem)}
            For Each p As PaperSize In ps.PaperSizes
                _cmbPaperSize.Items.Add(New ItemPair(p.PaperName, p.RawKind, p.Kind))
            Next
            For Each p As PaperSource In ps.PaperSources
                _cmbPaperSource.Items.Add(New ItemPair(p.SourceName, p.RawKind, p.Kind))
            Next
            Dim defaults = ps.DefaultPageSettings
            ' The default and saved pairs are only compared on Name and RawKind, so their Kind is
            ' left at 0.
            SelectItem(_cmbPaperSize, SettingModePaperSize, New ItemPair(defaults.PaperSize.PaperName, defaults.PaperSize.RawKind, 0), ProgramPaperSize, New ItemPair(_setting.MyPaperSizeName, _setting.MyPaperSize, 0))
            SelectItem(_cmbPaperSource, SettingModePaperSource, New ItemPair(defaults.PaperSource.SourceName, defaults.PaperSource.RawKind, 0), ProgramPaperSource, New ItemPair(_setting.MyPaperSourceName, _setting.MyPaperSource, 0))
        End Sub

        ''' <summary>
        ''' モードに従って選び、該当がなければプリンタの既定(名前とRawKind、名前、RawKindの順に一致するもの)を選びます。
        ''' </summary>
        Private Sub SelectItem(ByVal cmb As ComboBox, ByVal mode As PrintSettingType, ByVal printerDefault As ItemPair, ByVal programKind As Integer, ByVal saved As ItemPair)
            Dim items = cmb.Items.Cast(Of ItemPair)().ToList()
            Dim item As ItemPair = Nothing
            Select Case mode
                Case PrintSettingType.Program
                    ' Program mode selects the first paper whose Kind equals the program's
                    ' PaperKind or PaperSourceKind.
                    item = items.FirstOrDefault(Function(i) i.Kind = programKind)
                Case PrintSettingType.UserSelect
                    ' User mode needs both the saved name and the saved RawKind to match. Example:
                    ' a saved "A4"/9 does not match an item "A4"/265.
                    item = items.FirstOrDefault(Function(i) i.Name = saved.Name AndAlso i.RawKind = saved.RawKind)
            End Select
            ' If the mode finds nothing, or the mode is PrinterDefault, fall back to the printer's
            ' default. Try name and RawKind first, then name only, then RawKind only.
            If item Is Nothing Then item = items.FirstOrDefault(Function(i) i.Name = printerDefault.Name AndAlso i.RawKind = printerDefault.RawKind)
            If item Is Nothing Then item = items.FirstOrDefault(Function(i) i.Name = printerDefault.Name)
            If item Is Nothing Then item = items.FirstOrDefault(Function(i) i.RawKind = printerDefault.RawKind)
            ' The last resort is the first item. On an empty list, item stays Nothing and nothing
            ' is selected.
            If item Is Nothing Then item = items.FirstOrDefault()
            cmb.SelectedItem = item
            ' The choice stays visible in every mode, but only UserSelect lets the user change it.
            cmb.Enabled = (mode = PrintSettingType.UserSelect)
        End Sub

        Private Sub OkClick(ByVal sender As Object, ByVal e As EventArgs)
            ' Without a printer, show an error and return without setting DialogResult, so the
            ' dialog stays open.
            If _cmbPrinter.SelectedItem Is Nothing Then
                MessageBox.Show("プリンタを選択してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            _setting.MyPrinterName = CStr(_cmbPrinter.SelectedItem)
            ' TryCast yields Nothing when no paper is selected. In that case the previously saved
            ' size and source are kept.
            Dim size = TryCast(_cmbPaperSize.SelectedItem, ItemPair)
            If size IsNot Nothing Then
                _setting.MyPaperSize = size.RawKind
                _setting.MyPaperSizeName = size.Name
            End If
            Dim source = TryCast(_cmbPaperSource.SelectedItem, ItemPair)
            If source IsNot Nothing Then
                _setting.MyPaperSource = source.RawKind
                _setting.MyPaperSourceName = source.Name
            End If
            _setting.MyPaperOrientation = _rdoLandscape.Checked
            _setting.JustifyLeftRight = CInt(_numLeftRight.Value)
            _setting.JustifyTopBottom = CInt(_numTopBottom.Value)
            ' Marks the setting as filled in. PrintSettingEx excludes this flag from XML, so it
            ' only lasts for the current run.
            _setting.IsReadComplete = True
            ' Setting DialogResult on a modal form closes it and returns OK to ShowDialog.
            Me.DialogResult = DialogResult.OK
        End Sub

        ''' <summary>
        ''' ToString returns Name, so the combo boxes display paper and source names while keeping
        ''' RawKind and Kind attached.
        ''' </summary>
        Private Class ItemPair
            Public ReadOnly Name As String
            Public ReadOnly RawKind As Integer
            Public ReadOnly Kind As Integer
            Public Sub New(ByVal name As String, ByVal rawKind As Integer, ByVal kind As Integer)
                Me.Name = name
                Me.RawKind = rawKind
                Me.Kind = kind
            End Sub
            Public Overrides Function ToString() As String
                Return Name
            End Function
        End Class

    End Class
End Namespace
