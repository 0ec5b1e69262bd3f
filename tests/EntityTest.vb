Imports CalviRex.Entity.BoundaryEntity
Imports CalviRex.Entity.DatabaseEntity
Imports Norroto.West.Core.Exceptions

Public Class EntityTest

    ''' <summary>
    ''' The generic master row carries type, report, access key, use flag and line count in its
    ''' Key1, Naiyo1 to Naiyo4 and Naiyo1Number fields.
    ''' </summary>
    Private Shared Function Row(ByVal syubetu As String, ByVal report As String, ByVal key As String, ByVal use As String, Optional ByVal lines As Decimal? = 1) As BnEntity804OkurijoGrid
        Return New BnEntity804OkurijoGrid(New MHanyoMDbEntity With {
            .Key1Char = syubetu, .Naiyo1Char = "name", .Naiyo2Char = report, .Naiyo3Char = key, .Naiyo4Char = use, .Naiyo1Number = lines})
    End Function

    Private Shared Function Sort(ByVal column As String, ByVal direction As String, ByVal name As String) As MHanyoMDbEntity
        Return New MHanyoMDbEntity With {.Naiyo1Char = name, .Naiyo2Char = column, .Naiyo3Char = direction}
    End Function

    ''' <summary>
    ''' The laser list holds two rows of type "0", the second marked unused, and one row of type
    ''' "2"; the thermal list holds one row.
    ''' </summary>
    Private Shared Function Settings(ByVal printerType As String) As BnEntity804
        Return New BnEntity804 With {
            .UsePrinterType = printerType,
            .OkurijoTypeLaser = New List(Of BnEntity804OkurijoGrid) From {Row("0", "RptLaser0", "L0", "1", 2), Row("0", "RptLaser0b", "L0b", "0"), Row("2", "RptLaser2", "L2", "1")},
            .OkurijoTypeThermal = New List(Of BnEntity804OkurijoGrid) From {Row("0", "RptThermal0", "T0", "1")}}
    End Function

    <Fact>
    Public Sub PrintAccessKeysFollowThePrinterType()
        Dim laser = Settings("0")
        Assert.Equal("L0", laser.GetPrintAccessKey("0"))
        ' The second argument picks a row by its 1-based position among rows of the same type, and
        ' 1 is what the one-argument call returns.
        Assert.Equal("L2", laser.GetPrintAccessKey("2", 1))
        ' The count includes the unused row, so type "0" gives 2.
        Assert.Equal(2, laser.GetPrintAccessKeyCnt("0"))
        Assert.Equal({"L0", "L2"}, laser.GetPrintAccessKeys.Select(Function(r) r.PrintAccessKey).ToArray())
        ' GetRptMeisai returns the line count stored for the named report.
        Assert.Equal(2, laser.GetRptMeisai("RptLaser0"))
        Assert.Equal("RptThermal0", laser.GetReportClassNames("1", "0"))
        ' Printer type "1" makes the lookup use the thermal list.
        Assert.Equal("T0", Settings("1").GetPrintAccessKey("0"))
        ' All four rows are counted, three laser rows and one thermal row.
        Assert.Equal(4, laser.GetPrintAccessKeyAll.Count)
    End Sub

    <Fact>
    Public Sub MissingOrUnusedKeysAreRefused()
        Dim laser = Settings("0")
        ' Position 2 is the row whose use flag is "0", and position 3 does not exist; both throw.
        Assert.Throws(Of BaseException)(Function() laser.GetPrintAccessKey("0", 2))
        Assert.Throws(Of BaseException)(Function() laser.GetPrintAccessKey("0", 3))
        Assert.Throws(Of BaseException)(Function() laser.GetPrintAccessKey("5"))
        ' Printer type "9" matches neither list and is refused.
        Assert.Throws(Of BaseException)(Function() Settings("9").GetPrintAccessKey("0"))
    End Sub

    <Fact>
    Public Sub OrderByPutsChosenColumnsFirst()
        Dim settings As New BnEntity804 With {
            .OkurijoSortItem1 = Sort("OKURIJO_BANGO", "DESC", "送り状番号"),
            .OkurijoSortItem2 = Sort("TODOKE_NAME", "ASC", "お届け先名"),
            .OkurijoSortItem3 = Sort("", "", "")}
        ' Chosen columns come first with their directions, the item with an empty column is
        ' skipped, and fixed key columns follow.
        Assert.Equal(" OKURIJO_BANGO DESC, TODOKE_NAME ASC, SYUKA_SIJI_BANGO,OKURIJO_HAKO_M,SYUKA_SIJI_BANGO_M", settings.GetOkurijoOrderBy)
        ' The display text uses each item's name and marks DESC as 降順 and ASC as 昇順.
        Assert.Equal(" 送り状番号(降順) ,  お届け先名(昇順) ", settings.GetOkurijoOrderByName)
    End Sub

End Class
