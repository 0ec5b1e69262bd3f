Namespace Norroto.West.Core.Print
    ''' <summary>
    ''' 印刷指示(部数、丁合、印刷するページの範囲)です。
    ''' </summary>
    Public Class PrintOrderSetting

        ''' <summary>
        ''' AllPage ignores OrderPageStart and OrderPageEnd. OrderPage uses them as the page bounds.
        ''' </summary>
        Public Enum PrintPageRangeList
            AllPage
            OrderPage
        End Enum

        ''' <summary>
        ''' By default one collated copy of every page is printed, which PrintOrderDialog relies on
        ''' when all pages stays checked.
        ''' </summary>
        Public Property NCopies As Integer = 1
        Public Property isCollated As Boolean = True
        Public Property PrintPageRange As PrintPageRangeList = PrintPageRangeList.AllPage
        ''' <summary>
        ''' PrintOrderDialog sets OrderPageStart and OrderPageEnd only for OrderPage, so otherwise
        ''' they remain 0.
        ''' </summary>
        Public Property OrderPageStart As Integer
        Public Property OrderPageEnd As Integer
    End Class
End Namespace
