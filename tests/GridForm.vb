Imports System.ComponentModel
Imports CalviRex.Forms
Imports Norroto.West.Core.Forms.DataGridViewColumn

''' <summary>
''' A form with the framework's grid bound to a binding source, set up the way the designer sets it.
''' </summary>
Public Class GridForm
    Inherits FormEx

    ''' <summary>
    ''' Every field except Target is a string, so text that a column check refuses can still be
    ''' stored and then found by the grid's checks, such as an empty Code or a Qty of "20". Kbn has
    ''' no column here and is bound only when a test adds a combo column for it.
    ''' </summary>
    Public Class GridRow
        Public Property Code As String
        Public Property Name As String
        Public Property Qty As String
        Public Property Target As Boolean
        Public Property Kbn As String
    End Class

    ''' <summary>
    ''' Tests edit these items directly and then call bs.ResetBindings, because GridRow raises no
    ''' change events that the grid could follow.
    ''' </summary>
    Public ReadOnly Rows As New BindingList(Of GridRow)
    Public ReadOnly bs As New BindingSourceEx
    Public ReadOnly dgv As New DataGridViewEx
    Public ReadOnly colCode As New DataGridViewTextBoxColumnExBase
    Public ReadOnly colName As New DataGridViewTextBoxColumnExBase
    Public ReadOnly colQty As New DataGridViewTextBoxColumnExBase
    Public ReadOnly colChk As New DataGridViewCheckBoxColumnExBase
    Public ReadOnly tsg As New ToolStripDataGridViewEx
    Public ReadOnly txtAfter As New TextBoxEx

    Public Sub New()
        Me.SuspendLayout()
        Me.Name = "GridForm"
        Me.KeyPreview = True
        colCode.Name = "colCode"
        colCode.HeaderText = "コード"
        colCode.DataPropertyName = "Code"
        ' Code must be filled in, must be unique across the rows, and must pass the Number check.
        colCode.IsMustInput = True
        colCode.IsUniqueInput = True
        colCode.ErrorCheckType = DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Number
        colName.Name = "colName"
        colName.HeaderText = "名称"
        colName.DataPropertyName = "Name"
        colQty.Name = "colQty"
        colQty.HeaderText = "数量"
        colQty.DataPropertyName = "Qty"
        ' Qty must pass the Numeric check and stay within 1 to 10, so a value of 20 fails the
        ' range.
        colQty.ErrorCheckType = DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric
        colQty.MaxNumericSeisu = 3
        colQty.RangeMinValue = "1"
        colQty.RangeMaxValue = "10"
        colChk.Name = "colChk"
        colChk.HeaderText = "対象"
        colChk.DataPropertyName = "Target"
        dgv.Name = "dgv"
        dgv.ViewItemName = "明細"
        dgv.AutoGenerateColumns = False
        ' This order fixes the column indexes the tests use: 0 is Code, 1 is Name, 2 is Qty and 3
        ' is the check column.
        dgv.Columns.AddRange(New DataGridViewColumn() {colCode, colName, colQty, colChk})
        dgv.CellMove = Norroto.West.Core.Forms.DataGridViewExBase.CellMoveModeType.EnterRight
        dgv.SetBounds(10, 40, 380, 170)
        tsg.Name = "tsg"
        tsg.SetBounds(10, 10, 380, 25)
        tsg.LinkDataGridView = dgv
        dgv.TabIndex = 0
        txtAfter.Name = "txtAfter"
        txtAfter.SetBounds(10, 220, 100, 20)
        ' txtAfter comes after the grid in tab order, so it is the control a test expects to get
        ' focus when Enter leaves the grid.
        txtAfter.TabIndex = 1
        ' The binding source gets the rows before the grid gets the binding source.
        bs.DataSource = Rows
        dgv.DataSource = bs
        Me.Controls.Add(tsg)
        Me.Controls.Add(dgv)
        Me.Controls.Add(txtAfter)
        Me.ClientSize = New Size(400, 260)
        Me.ResumeLayout(False)
    End Sub

End Class
