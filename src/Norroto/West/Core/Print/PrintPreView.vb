Imports System.Drawing.Printing

Namespace Norroto.West.Core.Print
    ''' <summary>
    ''' PrintDocumentのページを表示する印刷プレビュー画面です。印刷ボタンで表示中のページと総ページ数を付けてPrintMenuClickを発生させます。
    ''' </summary>
    Public Class PrintPreView
        Inherits Form

        ''' <summary>
        ''' The form does not print by itself. Handlers of this event get the 1-based shown page and
        ''' the total page count and do the printing.
        ''' </summary>
        Public Event PrintMenuClick(ByVal sender As Object, ByVal e As PrintMenuClickEventArgs)

        Private ReadOnly _document As PrintDocument
        Private ReadOnly _preview As New PrintPreviewControl
        Private ReadOnly _tool As New ToolStrip
        Private ReadOnly _lblPage As New ToolStripLabel
        ''' <summary>
        ''' Counted once in OnLoad. MovePage clamps the shown page to this count.
        ''' </summary>
        Private _totalPage As Integer

        Public Sub New(ByVal document As PrintDocument)
            _document = document
            Me.Text = "印刷プレビュー"
            Me.ClientSize = New Size(800, 600)
            Me.StartPosition = FormStartPosition.CenterParent
            _preview.Dock = DockStyle.Fill
            _preview.UseAntiAlias = True
            ' StartPage is zero-based, so adding 1 gives the page number as the user sees it.
            _tool.Items.Add(New ToolStripButton("印刷", Nothing, Sub(s, e) RaiseEvent PrintMenuClick(Me, New PrintMenuClickEventArgs(_preview.StartPage + 1, _totalPage))))
            _tool.Items.Add(New ToolStripButton("前のページ", Nothing, Sub(s, e) MovePage(-1)))
            _tool.Items.Add(New ToolStripButton("次のページ", Nothing, Sub(s, e) MovePage(1)))
            _tool.Items.Add(_lblPage)
            _tool.Items.Add(New ToolStripButton("閉じる", Nothing, Sub(s, e) Me.Close()))
            Me.Controls.Add(_preview)
            Me.Controls.Add(_tool)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            ' 総ページ数を求めるために一度プレビュー用に出力します。
            Dim controller As New PreviewPrintController
            ' Keep the document's own controller so it can be restored after the counting pass.
            Dim original = _document.PrintController
            _document.PrintController = controller
            Try
                ' Printing through PreviewPrintController renders pages in memory instead of
                ' sending them to a printer. GetPreviewPageInfo then returns one entry per page.
                _document.Print()
                _totalPage = controller.GetPreviewPageInfo().Length
            Finally
                ' Restored in Finally, so an exception from Print does not leave the document
                ' bound to the preview controller.
                _document.PrintController = original
            End Try
            ' Assigned after counting. The PrintPreviewControl renders the document again by
            ' itself for display.
            _preview.Document = _document
            MovePage(0)
        End Sub

        Private Sub MovePage(ByVal delta As Integer)
            ' Clamp to 0..total-1. Example: with 5 pages, pressing next on page 5 keeps StartPage
            ' 4, and pressing previous on page 1 keeps 0. With 0 pages, the result is still 0.
            _preview.StartPage = Math.Max(0, Math.Min(_totalPage - 1, _preview.StartPage + delta))
            _lblPage.Text = String.Format("{0} / {1}", _preview.StartPage + 1, _totalPage)
        End Sub

    End Class
End Namespace
