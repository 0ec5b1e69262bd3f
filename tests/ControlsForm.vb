Imports CalviRex.Forms
Imports Norroto.West.Core.Forms

''' <summary>
''' A form holding the framework's input controls, set up the way the designer sets them.
''' </summary>
Public Class ControlsForm
    Inherits FormEx

    ''' <summary>
    ''' The fields are public so tests can reach each control directly, and read-only so the
    ''' instances placed on the form are never swapped.
    ''' </summary>
    Public ReadOnly txtNum As New TextBoxEx
    Public ReadOnly txtDate As New TextBoxEx
    Public ReadOnly txtZip As New TextBoxEx
    Public ReadOnly txtSjis As New TextBoxEx
    Public ReadOnly txtMemory As New TextBoxEx
    Public ReadOnly lblDate As New LabelEx
    Public ReadOnly cmb As New ComboBoxEx
    Public ReadOnly txtLinked As New TextBoxEx
    Public ReadOnly clb As New CheckedListBoxEx
    Public ReadOnly btn As New ButtonEx

    Public Sub New()
        ' It is paired with ResumeLayout(False) at the end, so the ten controls are added without
        ' a layout pass after each one.
        Me.SuspendLayout()
        Me.Name = "ControlsForm"
        ' With KeyPreview the form sees keys before the focused control, which lets F5 reach the
        ' button while another control has focus.
        Me.KeyPreview = True
        txtNum.Name = "txtNum"
        ' The view item name is the text the tests find in error messages, as "[ 数量 ]".
        txtNum.ControlSetting.ViewItemName = "数量"
        txtNum.IsMustInput = True
        txtNum.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.Numeric
        txtNum.IsNumericMinus = True
        ' Three integer digits and one decimal digit: "-12.5" passes, while "1234" and "1.25"
        ' fail.
        txtNum.MaxNumericSeisu = 3
        txtNum.MaxNumericSyosu = 1
        txtNum.TabIndex = 0
        txtDate.Name = "txtDate"
        txtDate.ControlSetting.ViewItemName = "日付"
        txtDate.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.DateYYYYMMDD
        txtDate.IsAutoFormat = TextBoxExBase.AutoFormatList.DateYYYYMMDD
        ' Shortcut input lets a bare day such as "05" take the current year and month.
        txtDate.IsShortCutInput = True
        txtDate.ControlSearchMode = Norroto.West.Core.EnumType.ControlSearchModeList.CalendarSearch
        txtDate.TabIndex = 1
        lblDate.Name = "lblDate"
        lblDate.Text = "日付"
        lblDate.ShowSearchIcon = True
        ' The label is linked to the date box, so choosing a date through the label's search icon
        ' writes it into txtDate.
        txtDate.LinkControl.Add(New LinkControlSetteing With {.LinkControl = lblDate})
        txtZip.Name = "txtZip"
        txtZip.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.Number
        txtZip.IsAutoFormat = TextBoxExBase.AutoFormatList.ZipCode
        txtZip.TabIndex = 2
        txtSjis.Name = "txtSjis"
        ' MaxLength is counted in Shift_JIS bytes, where wide characters take two, so 4 bytes hold
        ' "あい" or "aあ".
        txtSjis.IsMaxLengthSJis = True
        txtSjis.MaxLength = 4
        txtSjis.TabIndex = 3
        txtMemory.Name = "txtMemory"
        ' Value management stores the text once it passes its check and puts it back when the form
        ' is cleared.
        txtMemory.IsControlValueManagement = True
        txtMemory.TabIndex = 4
        cmb.Name = "cmb"
        cmb.ControlSetting.ViewItemName = "区分"
        ' The empty first item is what TopIndexError treats as no choice, so index 0 fails the
        ' check.
        cmb.Items.AddRange(New Object() {"", "東京", "大阪"})
        cmb.MustInputType = ComboBoxExBase.MustInputTypeList.TopIndexError
        cmb.TabIndex = 5
        txtLinked.Name = "txtLinked"
        txtLinked.TabIndex = 6
        clb.Name = "clb"
        clb.ControlSetting.ViewItemName = "対象"
        clb.IsMustChecked = True
        clb.TabIndex = 7
        btn.Name = "btn"
        btn.Text = "実行"
        btn.OnClickKey = ButtonExBase.OnClickKeys.F5
        btn.TabIndex = 8
        ' Each control is placed 30 px below the one before it, starting at 10; after ten controls
        ' y is 310, so the client height becomes 370.
        Dim y = 10
        For Each c As Control In New Control() {txtNum, lblDate, txtDate, txtZip, txtSjis, txtMemory, cmb, txtLinked, clb, btn}
            c.Location = New Point(10, y)
            y += 30
            Me.Controls.Add(c)
        Next
        Me.ClientSize = New Size(400, y + 60)
        Me.ResumeLayout(False)
    End Sub

End Class
