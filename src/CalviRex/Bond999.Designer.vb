Namespace CalviRex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bond999
    Inherits FormExMain

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ButtonInputAreaSetting1 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting2 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting3 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting4 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting5 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting6 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting7 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting8 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting9 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting10 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting11 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting12 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting13 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting14 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting15 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting16 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting17 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting18 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting19 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting20 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting21 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting22 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting23 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim ButtonInputAreaSetting24 As Norroto.West.Core.Forms.ButtonInputAreaSetting = New Norroto.West.Core.Forms.ButtonInputAreaSetting()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim InputAreaPanelsSetting1 As Norroto.West.Core.Forms.InputAreaPanelsSetting = New Norroto.West.Core.Forms.InputAreaPanelsSetting()
        Dim InputAreaPanelsSetting2 As Norroto.West.Core.Forms.InputAreaPanelsSetting = New Norroto.West.Core.Forms.InputAreaPanelsSetting()
        Me.pnlHead = New CalviRex.Forms.PanelEx()
        Me.lblTorikomi = New CalviRex.Forms.LabelEx()
        Me.txtImport = New CalviRex.Forms.TextBoxEx()
        Me.btnImport = New CalviRex.Forms.ButtonEx()
        Me.pnlBody = New CalviRex.Forms.PanelEx()
        Me.chkColumnSort = New CalviRex.Forms.CheckBoxEx()
        Me.LabelEx4 = New CalviRex.Forms.LabelEx()
        Me.tsgLog = New CalviRex.Forms.ToolStripDataGridViewEx()
        Me.dgvCsv = New CalviRex.Forms.DataGridViewEx()
        Me.bdBoundaryGrid = New CalviRex.Forms.BindingSourceEx(Me.components)
        Me.LabelEx9 = New CalviRex.Forms.LabelEx()
        Me.LabelEx10 = New CalviRex.Forms.LabelEx()
        Me.ofdImport = New CalviRex.Forms.OpenFileDialogEx()
        Me.lblVersion = New CalviRex.Forms.LabelEx()
        Me.pnlButtons.SuspendLayout
        Me.pnlInfo.SuspendLayout
        Me.pnlHead.SuspendLayout
        Me.pnlBody.SuspendLayout
        CType(Me.dgvCsv,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.bdBoundaryGrid,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.MyErrProvider,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'ButtonInputAreaSetting1
        '
        ButtonInputAreaSetting1.InputAreaPanel = Me.pnlHead
        '
        'ButtonInputAreaSetting2
        '
        ButtonInputAreaSetting2.InputAreaPanel = Me.pnlBody
        ButtonInputAreaSetting2.SetEnabled = false
        '
        'ButtonInputAreaSetting3
        '
        ButtonInputAreaSetting3.SetEnabled = false
        Me.btnFnc21.InputAreaSetting.Add(ButtonInputAreaSetting1)
        Me.btnFnc21.InputAreaSetting.Add(ButtonInputAreaSetting2)
        Me.btnFnc21.InputAreaSetting.Add(ButtonInputAreaSetting3)
        Me.btnFnc21.Text = "抽出"
        '
        'ButtonInputAreaSetting4
        '
        ButtonInputAreaSetting4.InputAreaPanel = Me.pnlHead
        '
        'ButtonInputAreaSetting5
        '
        ButtonInputAreaSetting5.InputAreaPanel = Me.pnlBody
        ButtonInputAreaSetting5.SetEnabled = false
        Me.btnFnc03.InputAreaSetting.Add(ButtonInputAreaSetting4)
        Me.btnFnc03.InputAreaSetting.Add(ButtonInputAreaSetting5)
        Me.btnFnc03.Text = "文字コード"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"検出"
        '
        'btnFnc05
        '
        Me.btnFnc05.Enabled = true
        '
        'ButtonInputAreaSetting6
        '
        ButtonInputAreaSetting6.InputAreaPanel = Me.pnlHead
        ButtonInputAreaSetting6.SetEnabled = false
        '
        'ButtonInputAreaSetting7
        '
        ButtonInputAreaSetting7.InputAreaPanel = Me.pnlBody
        Me.btnFnc05.InputAreaSetting.Add(ButtonInputAreaSetting6)
        Me.btnFnc05.InputAreaSetting.Add(ButtonInputAreaSetting7)
        Me.btnFnc05.OnClickKeyWithFocus = false
        Me.btnFnc05.Text = "行追加"
        '
        'lblFnc05
        '
        Me.lblFnc05.Enabled = true
        '
        'ButtonInputAreaSetting8
        '
        ButtonInputAreaSetting8.InputAreaPanel = Me.pnlHead
        ButtonInputAreaSetting8.SetEnabled = false
        '
        'ButtonInputAreaSetting9
        '
        ButtonInputAreaSetting9.InputAreaPanel = Me.pnlBody
        Me.btnFnc04.InputAreaSetting.Add(ButtonInputAreaSetting8)
        Me.btnFnc04.InputAreaSetting.Add(ButtonInputAreaSetting9)
        Me.btnFnc04.Text = "制御文字"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"検索"
        '
        'btnFnc01
        '
        Me.btnFnc01.Enabled = true
        '
        'ButtonInputAreaSetting10
        '
        ButtonInputAreaSetting10.InputAreaPanel = Me.pnlHead
        ButtonInputAreaSetting10.SetEnabled = false
        '
        'ButtonInputAreaSetting11
        '
        ButtonInputAreaSetting11.InputAreaPanel = Me.pnlBody
        '
        'ButtonInputAreaSetting12
        '
        ButtonInputAreaSetting12.SetEnabled = false
        Me.btnFnc01.InputAreaSetting.Add(ButtonInputAreaSetting10)
        Me.btnFnc01.InputAreaSetting.Add(ButtonInputAreaSetting11)
        Me.btnFnc01.InputAreaSetting.Add(ButtonInputAreaSetting12)
        Me.btnFnc01.ShowWaitWindow = Norroto.West.Core.Forms.ButtonExBase.ShowWaitWindowList.DispForNewJobIsMain
        Me.btnFnc01.Text = "出力"
        '
        'lblFnc01
        '
        Me.lblFnc01.Enabled = true
        '
        'btnFnc06
        '
        Me.btnFnc06.Enabled = true
        '
        'ButtonInputAreaSetting13
        '
        ButtonInputAreaSetting13.InputAreaPanel = Me.pnlHead
        ButtonInputAreaSetting13.SetEnabled = false
        '
        'ButtonInputAreaSetting14
        '
        ButtonInputAreaSetting14.InputAreaPanel = Me.pnlBody
        Me.btnFnc06.InputAreaSetting.Add(ButtonInputAreaSetting13)
        Me.btnFnc06.InputAreaSetting.Add(ButtonInputAreaSetting14)
        Me.btnFnc06.OnClickKeyWithFocus = false
        Me.btnFnc06.Text = "行削除"
        '
        'lblFnc06
        '
        Me.lblFnc06.Enabled = true
        '
        'btnFnc08
        '
        Me.btnFnc08.Enabled = true
        '
        'ButtonInputAreaSetting15
        '
        ButtonInputAreaSetting15.InputAreaPanel = Me.pnlHead
        ButtonInputAreaSetting15.SetEnabled = false
        '
        'ButtonInputAreaSetting16
        '
        ButtonInputAreaSetting16.InputAreaPanel = Me.pnlBody
        Me.btnFnc08.InputAreaSetting.Add(ButtonInputAreaSetting15)
        Me.btnFnc08.InputAreaSetting.Add(ButtonInputAreaSetting16)
        Me.btnFnc08.OnClickKeyWithFocus = false
        Me.btnFnc08.Text = "列削除"
        '
        'lblFnc08
        '
        Me.lblFnc08.Enabled = true
        '
        'btnFnc07
        '
        Me.btnFnc07.OnClickKeyWithFocus = false
        Me.btnFnc07.Text = "列追加"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"(TODO)"
        '
        'btnFnc11
        '
        Me.btnFnc11.Enabled = true
        '
        'ButtonInputAreaSetting17
        '
        ButtonInputAreaSetting17.InputAreaPanel = Me.pnlHead
        ButtonInputAreaSetting17.SetEnabled = false
        '
        'ButtonInputAreaSetting18
        '
        ButtonInputAreaSetting18.InputAreaPanel = Me.pnlBody
        Me.btnFnc11.InputAreaSetting.Add(ButtonInputAreaSetting17)
        Me.btnFnc11.InputAreaSetting.Add(ButtonInputAreaSetting18)
        Me.btnFnc11.OnClickKeyWithFocus = false
        Me.btnFnc11.Text = "列番号"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"振り直し"
        '
        'lblFnc11
        '
        Me.lblFnc11.Enabled = true
        '
        'btnFnc09
        '
        '
        'ButtonInputAreaSetting19
        '
        ButtonInputAreaSetting19.InputAreaPanel = Me.pnlHead
        '
        'ButtonInputAreaSetting20
        '
        ButtonInputAreaSetting20.InputAreaPanel = Me.pnlBody
        Me.btnFnc09.InputAreaSetting.Add(ButtonInputAreaSetting19)
        Me.btnFnc09.InputAreaSetting.Add(ButtonInputAreaSetting20)
        Me.btnFnc09.InputAreaSetting.Add(ButtonInputAreaSetting21)
        '
        'btnFnc12
        '
        '
        'ButtonInputAreaSetting22
        '
        ButtonInputAreaSetting22.InputAreaPanel = Me.pnlHead
        '
        'ButtonInputAreaSetting23
        '
        ButtonInputAreaSetting23.InputAreaPanel = Me.pnlBody
        Me.btnFnc12.InputAreaSetting.Add(ButtonInputAreaSetting22)
        Me.btnFnc12.InputAreaSetting.Add(ButtonInputAreaSetting23)
        Me.btnFnc12.InputAreaSetting.Add(ButtonInputAreaSetting24)
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.lblVersion)
        Me.pnlInfo.Controls.Add(Me.LabelEx10)
        Me.pnlInfo.Controls.Add(Me.LabelEx9)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblSearchInfo2, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblSearchInfo1, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblOpeInfoRect99, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblFootInfo22, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblFootInfo11, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblOpeInfo99, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.LabelEx9, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.LabelEx10, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblVersion, 0)
        '
        'pnlHead
        '
        Me.pnlHead.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.pnlHead.BorderStyleEx = Norroto.West.Core.Forms.PanelExBase.BorderStyleList.Draw3D
        Me.pnlHead.Controls.Add(Me.lblTorikomi)
        Me.pnlHead.Controls.Add(Me.txtImport)
        Me.pnlHead.Controls.Add(Me.btnImport)
        Me.pnlHead.Location = New System.Drawing.Point(7, 3)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(801, 43)
        Me.pnlHead.TabIndex = 71
        '
        'lblTorikomi
        '
        Me.lblTorikomi.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.lblTorikomi.IsDefaultTitleLabel = false
        Me.lblTorikomi.IsMustTitleLabel = true
        Me.lblTorikomi.LabelFillMode = Norroto.West.Core.Forms.LabelExBase.LabelFillModeList.WebGradation
        Me.lblTorikomi.LabelStyle = Norroto.West.Core.Forms.LabelExBase.LabelStyleList.RoundRect
        Me.lblTorikomi.Location = New System.Drawing.Point(8, 8)
        Me.lblTorikomi.Name = "lblTorikomi"
        Me.lblTorikomi.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblTorikomi.PatternBackColorA = System.Drawing.Color.RoyalBlue
        Me.lblTorikomi.PatternBackColorB = System.Drawing.Color.RoyalBlue
        Me.lblTorikomi.PatternBackColorC = System.Drawing.Color.RoyalBlue
        Me.lblTorikomi.PatternBackColorD = System.Drawing.Color.RoyalBlue
        Me.lblTorikomi.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblTorikomi.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblTorikomi.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblTorikomi.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblTorikomi.PatternBorderSizeA = 2!
        Me.lblTorikomi.PatternBorderSizeB = 2!
        Me.lblTorikomi.PatternForeColorA = System.Drawing.Color.White
        Me.lblTorikomi.Size = New System.Drawing.Size(170, 23)
        Me.lblTorikomi.TabIndex = 0
        Me.lblTorikomi.Text = "ファイルパス"
        Me.lblTorikomi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtImport
        '
        Me.txtImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtImport.ControlSetting.ViewItemName = "取込ファイル"
        Me.txtImport.ErrorCheckType = Norroto.West.Core.Forms.TextBoxExBase.ErrorCheckTypeList.FilePath
        Me.txtImport.ErrorSetting.IsErrorCheckForReadOnly = true
        Me.txtImport.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.txtImport.IsMustInput = true
        Me.txtImport.Location = New System.Drawing.Point(184, 8)
        Me.txtImport.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.txtImport.MaxLength = 500
        Me.txtImport.Name = "txtImport"
        Me.txtImport.ReadOnly = true
        Me.txtImport.Size = New System.Drawing.Size(551, 23)
        Me.txtImport.TabIndex = 1
        Me.txtImport.Text = "c:\お届け先マスタサンプル\sample.csv"
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnImport.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnImport.Location = New System.Drawing.Point(738, 8)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(60, 23)
        Me.btnImport.TabIndex = 0
        Me.btnImport.TabStop = false
        Me.btnImport.Text = "変更"
        Me.btnImport.UseVisualStyleBackColor = true
        '
        'pnlBody
        '
        Me.pnlBody.BorderStyleEx = Norroto.West.Core.Forms.PanelExBase.BorderStyleList.Draw3D
        Me.pnlBody.Controls.Add(Me.chkColumnSort)
        Me.pnlBody.Controls.Add(Me.LabelEx4)
        Me.pnlBody.Controls.Add(Me.tsgLog)
        Me.pnlBody.Controls.Add(Me.dgvCsv)
        Me.pnlBody.Location = New System.Drawing.Point(7, 52)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(801, 535)
        Me.pnlBody.TabIndex = 72
        '
        'chkColumnSort
        '
        Me.chkColumnSort.AutoSize = true
        Me.chkColumnSort.Location = New System.Drawing.Point(12, 499)
        Me.chkColumnSort.Name = "chkColumnSort"
        Me.chkColumnSort.Size = New System.Drawing.Size(87, 16)
        Me.chkColumnSort.TabIndex = 7
        Me.chkColumnSort.TabStop = false
        Me.chkColumnSort.Text = "列ソート有効"
        Me.chkColumnSort.UseVisualStyleBackColor = true
        '
        'LabelEx4
        '
        Me.LabelEx4.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.LabelEx4.LabelFillMode = Norroto.West.Core.Forms.LabelExBase.LabelFillModeList.WebGradation
        Me.LabelEx4.LabelStyle = Norroto.West.Core.Forms.LabelExBase.LabelStyleList.RoundRect
        Me.LabelEx4.Location = New System.Drawing.Point(8, 9)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LabelEx4.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.LabelEx4.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.LabelEx4.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.LabelEx4.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.LabelEx4.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.LabelEx4.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.LabelEx4.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.LabelEx4.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.LabelEx4.PatternBorderSizeA = 2!
        Me.LabelEx4.PatternBorderSizeB = 2!
        Me.LabelEx4.Size = New System.Drawing.Size(170, 23)
        Me.LabelEx4.TabIndex = 5
        Me.LabelEx4.Text = "ファイル内容"
        Me.LabelEx4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsgLog
        '
        Me.tsgLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.tsgLog.EnabledDeleteButton = true
        Me.tsgLog.LinkDataGridView = Me.dgvCsv
        Me.tsgLog.Location = New System.Drawing.Point(7, 40)
        Me.tsgLog.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.tsgLog.MyRenderer.MyToolStripGradientBegin = System.Drawing.Color.AliceBlue
        Me.tsgLog.MyRenderer.MyToolStripGradientEnd = System.Drawing.Color.SteelBlue
        Me.tsgLog.MyRenderer.MyToolStripGradientMiddle = System.Drawing.Color.LightBlue
        Me.tsgLog.MyRenderer.UseSystemColors = false
        Me.tsgLog.Name = "tsgLog"
        Me.tsgLog.Padding = New System.Windows.Forms.Padding(1)
        Me.tsgLog.Size = New System.Drawing.Size(788, 25)
        Me.tsgLog.TabIndex = 4
        '
        'dgvCsv
        '
        Me.dgvCsv.AllowDrop = true
        Me.dgvCsv.AllowUserToOrderColumns = true
        Me.dgvCsv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCsv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCsv.ColumnHeadersHeight = 30
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCsv.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCsv.DrawHeaderSeq = Norroto.West.Core.Forms.DataGridViewExBase.DrawHeaderSeqList.RowNumber
        Me.dgvCsv.DrawHeaderSeqFormatString = "{0}"
        Me.dgvCsv.IsBeginEditOnEnter = false
        Me.dgvCsv.Location = New System.Drawing.Point(7, 68)
        Me.dgvCsv.MyDefaultCellStyleReadOnly.BackColor = System.Drawing.Color.Gainsboro
        Me.dgvCsv.Name = "dgvCsv"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCsv.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvCsv.RowTemplate.Height = 30
        Me.dgvCsv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvCsv.Size = New System.Drawing.Size(789, 421)
        Me.dgvCsv.TabIndex = 6
        Me.dgvCsv.ViewItemName = "ファイル内容"
        '
        'bdBoundaryGrid
        '
        '
        'LabelEx9
        '
        Me.LabelEx9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.LabelEx9.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.LabelEx9.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelEx9.IsDefaultTitleLabel = false
        Me.LabelEx9.Location = New System.Drawing.Point(11, 150)
        Me.LabelEx9.Name = "LabelEx9"
        Me.LabelEx9.Size = New System.Drawing.Size(173, 109)
        Me.LabelEx9.TabIndex = 99
        Me.LabelEx9.Text = "データ編集後"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"『出力』ボタンを押下してください。"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"【結果】が付与さ"& _ 
    "れたCSVファイルが出力されます。"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelEx10
        '
        Me.LabelEx10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.LabelEx10.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.LabelEx10.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelEx10.IsDefaultTitleLabel = false
        Me.LabelEx10.Location = New System.Drawing.Point(11, 49)
        Me.LabelEx10.Name = "LabelEx10"
        Me.LabelEx10.Size = New System.Drawing.Size(173, 91)
        Me.LabelEx10.TabIndex = 100
        Me.LabelEx10.Text = "まず、取込ファイルを指定して『抽出』ボタンを押下してください。"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ofdImport
        '
        Me.ofdImport.FilePathAccessKey = "TCE"
        Me.ofdImport.FilePathLinkControl = Me.txtImport
        '
        'lblVersion
        '
        Me.lblVersion.IsNamesLabel = true
        Me.lblVersion.Location = New System.Drawing.Point(12, 478)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(170, 19)
        Me.lblVersion.TabIndex = 101
        Me.lblVersion.Text = "LabelEx1"
        '
        'Bond999
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 666)
        Me.Controls.Add(Me.pnlBody)
        Me.Controls.Add(Me.pnlHead)
        InputAreaPanelsSetting1.InputPanel = Me.pnlHead
        InputAreaPanelsSetting2.InputPanel = Me.pnlBody
        Me.InputAreaPanels.Add(InputAreaPanelsSetting1)
        Me.InputAreaPanels.Add(InputAreaPanelsSetting2)
        Me.Name = "Bond999"
        Me.Text = "取込CSVエディタ"
        Me.Controls.SetChildIndex(Me.pnlInfo, 0)
        Me.Controls.SetChildIndex(Me.pnlButtons, 0)
        Me.Controls.SetChildIndex(Me.lblTest1, 0)
        Me.Controls.SetChildIndex(Me.lblTest2, 0)
        Me.Controls.SetChildIndex(Me.lblTest3, 0)
        Me.Controls.SetChildIndex(Me.pnlHead, 0)
        Me.Controls.SetChildIndex(Me.pnlBody, 0)
        Me.pnlButtons.ResumeLayout(false)
        Me.pnlInfo.ResumeLayout(false)
        Me.pnlHead.ResumeLayout(false)
        Me.pnlHead.PerformLayout
        Me.pnlBody.ResumeLayout(false)
        Me.pnlBody.PerformLayout
        CType(Me.dgvCsv,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.bdBoundaryGrid,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.MyErrProvider,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents lblTorikomi As CalviRex.Forms.LabelEx
    Friend WithEvents pnlHead As CalviRex.Forms.PanelEx
    Friend WithEvents txtImport As CalviRex.Forms.TextBoxEx
    Friend WithEvents btnImport As CalviRex.Forms.ButtonEx
    Friend WithEvents pnlBody As CalviRex.Forms.PanelEx
    Friend WithEvents LabelEx4 As CalviRex.Forms.LabelEx
    Friend WithEvents tsgLog As CalviRex.Forms.ToolStripDataGridViewEx
    Friend WithEvents dgvCsv As CalviRex.Forms.DataGridViewEx
    Protected WithEvents LabelEx10 As CalviRex.Forms.LabelEx
    Protected WithEvents LabelEx9 As CalviRex.Forms.LabelEx
    Friend WithEvents ofdImport As CalviRex.Forms.OpenFileDialogEx
    Friend WithEvents bdBoundaryGrid As CalviRex.Forms.BindingSourceEx
    Friend WithEvents chkColumnSort As CalviRex.Forms.CheckBoxEx
    Friend WithEvents lblVersion As CalviRex.Forms.LabelEx

End Class
End Namespace
