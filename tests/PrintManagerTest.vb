Imports System.Drawing.Printing
Imports System.IO
Imports CalviRex.Forms
Imports Norroto.West.Core.Print

<Collection("Forms")>
Public Class PrintManagerTest

    Private ReadOnly _root As String = FormTestHelper.NewDataRoot()
    Private ReadOnly _pdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
    Private ReadOnly _pages As New List(Of String)

    ''' <summary>A manager whose pages are drawn by a handler that writes the page number and honours the range.</summary>
    Private Function NewManager(ByVal key As String) As PrintManagerEx
        ' The user chooses paper and tray: Mono reports other RawKinds for the printer's default paper
        ' than for the same paper in its list, so the PrinterDefault modes never match a saved setting.
        Dim pm As New PrintManagerEx With {.PrintSettingAccessKey = key, .SettingModePaperSize = PrintSettingType.UserSelect, .SettingModePaperSource = PrintSettingType.UserSelect}
        AddHandler pm.PrintPageEx, Sub(sender, e, s)
                                       Dim first = If(s.PrintPageRange = PrintOrderSetting.PrintPageRangeList.OrderPage, s.OrderPageStart, 1)
                                       Dim last = If(s.PrintPageRange = PrintOrderSetting.PrintPageRangeList.OrderPage, s.OrderPageEnd, 3)
                                       Dim page = first + s.CurrentPage - 1
                                       _pages.Add(s.PrintType.ToString() & page)
                                       e.Graphics.DrawString("Page " & page, SystemFonts.DefaultFont, Brushes.Black, 100, 100)
                                       e.HasMorePages = page < last
                                   End Sub
        Return pm
    End Function

    Private Function ChoosePdfPrinter(ByVal pm As PrintManagerEx) As Boolean
        Dim ok As Boolean
        FormTestHelper.WithDialogs(Sub() ok = pm.ShowPrintDialog(), Function(f) FormTestHelper.ClickButton(f, "OK"))
        Return ok
    End Function

    ''' <summary>Yes to the question and OK to messages; the settings dialog, asked again, is refused.</summary>
    Private Shared Function AnswerPrinting(ByVal f As Form) As Boolean
        Return Not f.Text.StartsWith("プリンタの設定") AndAlso FormTestHelper.ClickButton(f, "はい", "Yes", "OK")
    End Function

    Private Function PrintedPdfPages(ByVal before As HashSet(Of String)) As Integer
        For i = 1 To 100
            Dim found = Directory.GetFiles(_pdfDir, "*.pdf").Where(Function(f) Not before.Contains(f)).ToList()
            If found.Count > 0 Then
                Threading.Thread.Sleep(500)
                Dim content = System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(found(0)))
                Return System.Text.RegularExpressions.Regex.Matches(content, "/Type\s*/Page[^s]").Count
            End If
            Threading.Thread.Sleep(100)
        Next
        Return -1
    End Function

    <Fact>
    Public Sub ChosenPrinterIsSavedPerAccessKey()
        Assert.True(ChoosePdfPrinter(NewManager("KEY1")))
        Dim shown As String = Nothing
        Dim again = NewManager("KEY1")
        FormTestHelper.WithDialogs(Sub() again.ShowPrintDialog(), Function(f)
                                                                     shown = FormTestHelper.AllControls(f).OfType(Of ComboBox)().First().Text
                                                                     Return FormTestHelper.ClickButton(f, "キャンセル")
                                                                 End Function)
        Assert.Equal("PDF", shown)
        Assert.Contains("<MyPaperSizeName>A4</MyPaperSizeName>", File.ReadAllText(Path.Combine(_root, "PrintInfoKEY1.xml")))
        Assert.Equal("PDF", again.PrinterName)
        ' A key with no saved setting asks for one before it prints; refusing stops the print.
        Dim shownTexts = FormTestHelper.WithDialogs(Sub() Assert.False(NewManager("KEY2").Print()),
                                                    Function(f) FormTestHelper.ClickButton(f, If(f.Text.StartsWith("プリンタの設定"), "キャンセル", "OK")))
        Assert.Contains(shownTexts, Function(t) t.Contains("設定ファイルの読み込みに失敗しました。"))
        Assert.Contains(shownTexts, Function(t) t.Contains("使用するプリンタが設定されていないため処理を中断します。"))
        Assert.Empty(_pages)
    End Sub

    <Fact>
    Public Sub PrintsAllPagesOrARangeToThePdfPrinter()
        Directory.CreateDirectory(_pdfDir)
        Dim pm = NewManager("KEY3")
        Assert.True(ChoosePdfPrinter(pm))
        Dim before = New HashSet(Of String)(Directory.GetFiles(_pdfDir))
        FormTestHelper.WithDialogs(Sub() Assert.True(pm.Print()), AddressOf AnswerPrinting)
        Assert.Equal({"Print1", "Print2", "Print3"}, _pages)
        Assert.Equal(3, PrintedPdfPages(before))
        _pages.Clear()
        before = New HashSet(Of String)(Directory.GetFiles(_pdfDir))
        FormTestHelper.WithDialogs(Sub() Assert.True(pm.Print(PrintPageExEventArgs.PrintTypeList.Print, 1, True, 2, 3)), AddressOf AnswerPrinting)
        Assert.Equal({"Print2", "Print3"}, _pages)
        Assert.Equal(2, PrintedPdfPages(before))
    End Sub

    <Fact>
    Public Sub PreviewShowsThePages()
        Dim pm = NewManager("KEY4")
        Assert.True(ChoosePdfPrinter(pm))
        Dim result As Boolean
        Dim shown = FormTestHelper.WithDialogs(Sub() result = pm.Preview(), Function(f) False)
        Assert.True(result, String.Join("|", shown))
        Assert.Contains("1 / 3", Assert.Single(shown))
        Assert.Equal({"PreView1", "PreView2", "PreView3"}, _pages.Take(3))
    End Sub

End Class
