Imports System.IO
Imports Norroto.West.Core.Collections
Imports Norroto.West.Core.Errors
Imports Norroto.West.Core.Forms
Imports Norroto.West.Core.IO
Imports Norroto.West.Core.Utility

Public Class CoreRulesTest

    <Fact>
    Public Sub NumericCheckHonoursSignAndDigitLimits()
        Assert.True(SharedCheck.IsNumeric("-123.45", True, 3, 2))
        Assert.False(SharedCheck.IsNumeric("-1", False, 3, 2))
        Assert.False(SharedCheck.IsNumeric("1234", True, 3, 2))
        Assert.False(SharedCheck.IsNumeric("1.234", True, 3, 2))
        Assert.False(SharedCheck.IsNumeric("1.5", True, 3, 0))
        Assert.False(SharedCheck.IsNumeric("1.", True, 3, 2))
        Assert.True(SharedCheck.IsNumber("0123"))
        Assert.False(SharedCheck.IsNumber("12a"))
    End Sub

    <Fact>
    Public Sub WidthCaseAndDateChecks()
        Assert.True(SharedCheck.IsNarrowChar("abcｱ1"))
        Assert.False(SharedCheck.IsNarrowChar("aあ"))
        Assert.True(SharedCheck.IsWideChar("あＡ"))
        Assert.False(SharedCheck.IsWideChar("あA"))
        Assert.True(SharedCheck.IsLowerChar("abc1"))
        Assert.False(SharedCheck.IsUpperChar("aBC"))
        Assert.True(SharedCheck.IsLongDateF("2024/02/29"))
        Assert.False(SharedCheck.IsLongDateF("2023/02/29"))
        Assert.True(SharedCheck.IsShortDateUf("202612"))
        Assert.True(SharedCheck.IsMonthDateUf("0229"))
        Assert.False(SharedCheck.IsMonthDateUf("1301"))
    End Sub

    <Fact>
    Public Sub FormatsAreAddedOnlyWhenTheDigitsFit()
        Assert.Equal("2026/12/15", SharedFormat.DateYmdF("20261215"))
        Assert.Equal("20261215", SharedFormat.DateYmdUnF("2026/12/15"))
        Assert.Equal("123-4567", SharedFormat.ZipF("1234567"))
        Assert.Equal("1234567", SharedFormat.ZipUnF("123-4567"))
        Assert.Equal("26/12/15", SharedFormat.OriginalF("261215", "@@/@@/@@"))
        Assert.Equal("2612", SharedFormat.DateYmdF("2612"))
    End Sub

    <Fact>
    Public Sub ByteCountsAreShiftJisAndCutsKeepWholeCharacters()
        Assert.Equal(5, SharedString.GetByteCount("aあｱ1"))
        Assert.Equal("aあ", SharedString.ByteSubString("aあい", 4))
        Assert.Equal("a", SharedString.ByteSubString("aあい", 2))
    End Sub

    <Fact>
    Public Sub CsvWriterQuotesOnlyWhatNeedsItUnlessEncircled()
        Dim p = Path.GetTempFileName()
        Using w As New ExportCsvWriter
            w.Open(p, False)
            w.WriteFieldAppend("a")
            w.WriteFieldAppend("b,c")
            w.WriteFieldAppend("d""e")
            w.WriteFieldEnd()
        End Using
        Assert.Equal("a,""b,c"",""d""""e""" & vbCrLf, File.ReadAllText(p))
    End Sub

    <Fact>
    Public Sub ErrorInfoJoinsMessagesAndTurnsMarkersIntoLines()
        Dim info As New InputErrorInfo
        info.AddError("必須入力です。\n値を入力してください。")
        info.AddError("範囲外です。")
        Assert.Equal(2, info.ErrorCount)
        Assert.Equal("必須入力です。\n値を入力してください。/範囲外です。", info("/"))
        Assert.Equal("必須入力です。" & vbCrLf & "値を入力してください。" & vbCrLf & "範囲外です。", info.GetErrorMessage(vbCrLf, True))
        Assert.Equal("必須入力です。値を入力してください。範囲外です。", info.GetErrorMessage("", False))
    End Sub

    <Fact>
    Public Sub DictionaryListKeepsInsertionOrder()
        Dim list As New DictionaryList(Of String, Integer)
        list.Add("b", 1)
        list.Add("a", 2)
        Assert.Equal(0, list.GetIndex("b"))
        Assert.Equal("a", list.GetKey(1))
        Assert.Equal(-1, list.GetIndex("z"))
        Assert.Throws(Of ArgumentException)(Sub() list.Add("a", 3))
    End Sub

    <Fact>
    Public Sub SimpleXmlValuesRoundTripByKey()
        Dim p = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        Assert.Equal("none", SharedIO.SimpleXmlDocumentRead(p, "Form.Grid.DataExport", "none"))
        SharedIO.SimpleXmlDocumentWrite(p, "Form.Grid.DataExport", "c:\a.csv", True, True)
        SharedIO.SimpleXmlDocumentWrite(p, "Form.txt", "x", True, True)
        SharedIO.SimpleXmlDocumentWrite(p, "Form.Grid.DataExport", "c:\b.csv", True, True)
        Assert.Equal("c:\b.csv", SharedIO.SimpleXmlDocumentRead(p, "Form.Grid.DataExport", Nothing))
        Assert.Equal("x", SharedIO.SimpleXmlDocumentRead(p, "Form.txt", Nothing))
        Assert.Null(SharedIO.SimpleXmlDocumentRead(p, "Other", Nothing))
    End Sub

    <Fact>
    Public Sub FileDialogPathIsRememberedPerAccessKey()
        Dim dir = "\" & Guid.NewGuid().ToString("N")
        Using link As New TextBox With {.Name = "txtPath"}
            Dim first As New OpenFileDialogExBase With {.FilePathSaveDirMode = FileDialogExBase.FilePathSaveDirModeList.Normal, .FilePathSaveDir = Path.GetTempPath() & dir, .FilePathAccessKey = "A", .FilePathLinkControl = link}
            Dim second As New OpenFileDialogExBase With {.FilePathSaveDirMode = FileDialogExBase.FilePathSaveDirModeList.Normal, .FilePathSaveDir = Path.GetTempPath() & dir, .FilePathAccessKey = "B", .FilePathLinkControl = link}
            link.Text = "/data/first.csv"
            first.SaveFileSetting()
            link.Text = "x"
            second.ReadFileSetting()
            Assert.Equal("", link.Text)
            first.ReadFileSetting()
            Assert.Equal("/data/first.csv", link.Text)
        End Using
    End Sub

End Class
