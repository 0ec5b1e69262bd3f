Namespace Norroto.West.Core
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolStripDataGridViewExBase
    Inherits System.Windows.Forms.UserControl


    'UserControl は コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ToolStripDataGridViewExBase))
        Me.tstMain = New Norroto.West.Core.Forms.ToolStripExBase
        Me.tsbSaveCsv = New System.Windows.Forms.ToolStripButton
        Me.tssSeparatorUpDown = New System.Windows.Forms.ToolStripSeparator
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton
        Me.tsbNext = New System.Windows.Forms.ToolStripButton
        Me.tsbLast = New System.Windows.Forms.ToolStripButton
        Me.tssSeparatorMove = New System.Windows.Forms.ToolStripSeparator
        Me.tsbUp = New System.Windows.Forms.ToolStripButton
        Me.tsbDown = New System.Windows.Forms.ToolStripButton
        Me.tssSeparatorMostUpDown = New System.Windows.Forms.ToolStripSeparator
        Me.tsbMostUp = New System.Windows.Forms.ToolStripButton
        Me.tsbMostDown = New System.Windows.Forms.ToolStripButton
        Me.tssSeparatorDelete = New System.Windows.Forms.ToolStripSeparator
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.tstMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tstMain
        '
        Me.tstMain.AutoSize = False
        Me.tstMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tstMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveCsv, Me.tssSeparatorUpDown, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.tssSeparatorMove, Me.tsbUp, Me.tsbDown, Me.tssSeparatorMostUpDown, Me.tsbMostUp, Me.tsbMostDown, Me.tssSeparatorDelete, Me.tsbDelete})
        Me.tstMain.Location = New System.Drawing.Point(0, 0)
        Me.tstMain.MyRenderer.MyToolStripGradientBegin = System.Drawing.Color.AliceBlue
        Me.tstMain.MyRenderer.MyToolStripGradientEnd = System.Drawing.Color.SteelBlue
        Me.tstMain.MyRenderer.MyToolStripGradientMiddle = System.Drawing.Color.LightBlue
        Me.tstMain.MyRenderer.UseSystemColors = False
        Me.tstMain.Name = "tstMain"
        Me.tstMain.Size = New System.Drawing.Size(400, 25)
        Me.tstMain.TabIndex = 0
        Me.tstMain.Text = "ToolStrip1"
        '
        'tsbSaveCsv
        '
        Me.tsbSaveCsv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveCsv.Image = CType(resources.GetObject("tsbSaveCsv.Image"), System.Drawing.Image)
        Me.tsbSaveCsv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveCsv.Name = "tsbSaveCsv"
        Me.tsbSaveCsv.Size = New System.Drawing.Size(23, 22)
        Me.tsbSaveCsv.Text = "ＣＳＶ形式で出力"
        Me.tsbSaveCsv.ToolTipText = "ＣＳＶ形式で出力します"
        '
        'tssSeparatorUpDown
        '
        Me.tssSeparatorUpDown.Name = "tssSeparatorUpDown"
        Me.tssSeparatorUpDown.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.Image = My.Resources.Resources.moveFirst
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(23, 22)
        Me.tsbFirst.Text = "先頭行に移動"
        Me.tsbFirst.ToolTipText = "先頭行に移動します"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.Image = My.Resources.Resources.movePrevious
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrevious.Text = "前行に移動"
        Me.tsbPrevious.ToolTipText = "前行に移動します"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.Image = My.Resources.Resources.moveNext
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(23, 22)
        Me.tsbNext.Text = "次行に移動"
        Me.tsbNext.ToolTipText = "次行に移動します"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.Image = My.Resources.Resources.moveLast
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(23, 22)
        Me.tsbLast.Text = "最終行に移動"
        Me.tsbLast.ToolTipText = "最終行に移動します"
        '
        'tssSeparatorMove
        '
        Me.tssSeparatorMove.Name = "tssSeparatorMove"
        Me.tssSeparatorMove.Size = New System.Drawing.Size(6, 25)
        '
        'tsbUp
        '
        Me.tsbUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUp.Enabled = False
        Me.tsbUp.Image = My.Resources.Resources.blueUp
        Me.tsbUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUp.Name = "tsbUp"
        Me.tsbUp.Size = New System.Drawing.Size(23, 22)
        Me.tsbUp.Text = "選択行を上に移動"
        Me.tsbUp.ToolTipText = "選択行を上に移動します"
        '
        'tsbDown
        '
        Me.tsbDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDown.Enabled = False
        Me.tsbDown.Image = My.Resources.Resources.blueDown
        Me.tsbDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDown.Name = "tsbDown"
        Me.tsbDown.Size = New System.Drawing.Size(23, 22)
        Me.tsbDown.Text = "選択行を下に移動"
        Me.tsbDown.ToolTipText = "選択行を下に移動します"
        '
        'tssSeparatorMostUpDown
        '
        Me.tssSeparatorMostUpDown.Name = "tssSeparatorMostUpDown"
        Me.tssSeparatorMostUpDown.Size = New System.Drawing.Size(6, 25)
        '
        'tsbMostUp
        '
        Me.tsbMostUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMostUp.Enabled = False
        Me.tsbMostUp.Image = My.Resources.Resources.greenUp
        Me.tsbMostUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMostUp.Name = "tsbMostUp"
        Me.tsbMostUp.Size = New System.Drawing.Size(23, 22)
        Me.tsbMostUp.Text = "選択行を先頭に移動"
        Me.tsbMostUp.ToolTipText = "選択行を先頭に移動します"
        '
        'tsbMostDown
        '
        Me.tsbMostDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMostDown.Enabled = False
        Me.tsbMostDown.Image = My.Resources.Resources.greenDown
        Me.tsbMostDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMostDown.Name = "tsbMostDown"
        Me.tsbMostDown.Size = New System.Drawing.Size(23, 22)
        Me.tsbMostDown.Text = "選択行を終端に移動"
        Me.tsbMostDown.ToolTipText = "選択行を終端に移動します"
        '
        'tssSeparatorDelete
        '
        Me.tssSeparatorDelete.Name = "tssSeparatorDelete"
        Me.tssSeparatorDelete.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = My.Resources.Resources.itemdelete
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "明細行の削除"
        Me.tsbDelete.ToolTipText = "指定された明細行を削除します"
        '
        'ToolStripDataGridViewExBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tstMain)
        Me.Name = "ToolStripDataGridViewExBase"
        Me.Size = New System.Drawing.Size(400, 25)
        Me.tstMain.ResumeLayout(False)
        Me.tstMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tstMain As Norroto.West.Core.Forms.ToolStripExBase
    Friend WithEvents tsbSaveCsv As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssSeparatorDelete As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssSeparatorUpDown As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMostUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssSeparatorMostUpDown As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbMostDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssSeparatorMove As System.Windows.Forms.ToolStripSeparator

End Class
End Namespace
