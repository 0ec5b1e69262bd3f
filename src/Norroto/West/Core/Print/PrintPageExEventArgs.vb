Namespace Norroto.West.Core.Print
    ''' <summary>
    ''' PrintManager.PrintPageExで渡される、印刷するページの情報です。
    ''' </summary>
    Public Class PrintPageExEventArgs
        Inherits EventArgs

        Public Enum PrintTypeList
            PreView
            Print
            PreViewPrint
        End Enum

        Public Property PrintType As PrintTypeList
        ''' <summary>印刷するページの番号(1から)です。</summary>
        Public Property CurrentPage As Integer
        ''' <summary>
        ''' Named like the position corrections in PrintSettingEx, which that class documents in
        ''' 1/100 inch.
        ''' </summary>
        Public Property JustifyLeftRight As Integer
        Public Property JustifyTopBottom As Integer
        ''' <summary>
        ''' Uses PrintOrderSetting's enum. OrderPageStart and OrderPageEnd are only meaningful when
        ''' this is OrderPage.
        ''' </summary>
        Public Property PrintPageRange As PrintOrderSetting.PrintPageRangeList
        Public Property OrderPageStart As Integer
        Public Property OrderPageEnd As Integer
    End Class
End Namespace
