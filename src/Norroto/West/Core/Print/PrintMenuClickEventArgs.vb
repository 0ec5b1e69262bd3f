Namespace Norroto.West.Core.Print
    ''' <summary>
    ''' 印刷プレビューの印刷ボタンが押された時のイベント引数です。
    ''' </summary>
    Public Class PrintMenuClickEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' 1-based: PrintPreView passes its zero-based StartPage plus 1, and TotalPage is the page
        ''' count it counted in OnLoad.
        ''' </summary>
        Public ReadOnly Property NowPage As Integer
        Public ReadOnly Property TotalPage As Integer

        Public Sub New(ByVal nowPage As Integer, ByVal totalPage As Integer)
            _nowPage = nowPage
            _totalPage = totalPage
        End Sub
    End Class
End Namespace
