Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' テキスト列とコンボ列を連携させる列のインターフェースです。
    ''' </summary>
    Public Interface IGridItemLink
        ''' <summary>
        ''' IsAutoLink is a stored flag, while IsMustLinkExcute is a function that is evaluated on
        ''' each call.
        ''' </summary>
        Property IsAutoLink() As Boolean
        Function IsMustLinkExcute() As Boolean
    End Interface
End Namespace
