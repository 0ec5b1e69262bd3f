Imports System.Drawing.Printing
Imports System.IO
Imports CalviRex.Forms
Imports Norroto.West.Core.Print

<Collection("Forms")>
Public Class PrintManagerTest

    ''' <summary>
    ''' NewDataRoot also points XDG_DATA_HOME at this folder. The saved print settings are read back
    ''' from here as a file named PrintInfo, then the access key, then .xml.
    ''' </summary>
    Private ReadOnly _root As String = FormTestHelper.NewDataRoot()
    ''' <summary>
    ''' The tests look for printed PDF files in this folder under the user's home.
    ''' </summary>
    Private ReadOnly _pdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
    ''' <summary>
    ''' Holds one entry per drawn page: the print type name followed by the page number, for example
    ''' Print2.
    ''' </summary>
    Private ReadOnly _pages As New List(Of String)

    ''' <summary>A manager whose pages are drawn by a handler that writes the page number and honours the range.</summary>
    Private Function NewManager(ByVal key As String) As PrintManagerEx
        ' The user chooses paper and tray.
        Dim pm As New PrintManagerEx With {.PrintSettingAccessKey = key, .SettingModePaperSize = PrintSettingType.UserSelect, .SettingModePaperSource = PrintSettingType.UserSelect}
        ' CurrentPage counts from 1 in each run, so the page number is offset by the start of the
        ' range. For the range 2 to 3, CurrentPage 1 draws page 2 with HasMorePages True, and
        ' CurrentPage 2 draws page 3 and stops. Without a range, the pages are 1 to 3.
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

    ''' <summary>
    ''' Clicks OK on the printer dialog as soon as it opens, keeping whatever printer it preselects;
    ''' the tests expect that printer to be PDF.
    ''' </summary>
    Private Function ChoosePdfPrinter(ByVal pm As PrintManagerEx) As Boolean
        Dim ok As Boolean
        FormTestHelper.WithDialogs(Sub() ok = pm.ShowPrintDialog(), Function(f) FormTestHelper.ClickButton(f, "OK"))
        Return ok
    End Function

    ''' <summary>Yes to the question and OK to messages; the settings dialog, asked again, is refused.</summary>
    Private Shared Function AnswerPrinting(ByVal f As Form) As Boolean
        ' A settings window that asks again gets False here, so WithDialogs closes it without an
        ' answer.
        Return Not f.Text.StartsWith("プリンタの設定") AndAlso FormTestHelper.ClickButton(f, "はい", "Yes", "OK")
    End Function

    Private Function PrintedPdfPages(ByVal before As HashSet(Of String)) As Integer
        ' Counts the page objects in the PDF; [^s] keeps /Type /Pages from matching.
        Return System.Text.RegularExpressions.Regex.Matches(PrintedPdf(before), "/Type\s*/Page[^s]").Count
    End Function

    ''' <summary>
    ''' Polls for about ten seconds (100 tries, 100 ms apart) for a PDF that is not in before. Once
    ''' one appears it waits half a second more so the file can be finished. If none appears it
    ''' returns an empty string, which counts as zero pages.
    ''' </summary>
    Private Function PrintedPdf(ByVal before As HashSet(Of String)) As String
        For i = 1 To 100
            Dim found = Directory.GetFiles(_pdfDir, "*.pdf").Where(Function(f) Not before.Contains(f)).ToList()
            If found.Count > 0 Then
                Threading.Thread.Sleep(500)
                Return System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(found(0)))
            End If
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    <Fact>
    Public Sub ChosenPrinterIsSavedPerAccessKey()
        ' The first manager saves the chosen printer under KEY1. A second manager with the same
        ' key opens its dialog on PDF and reports PDF as its PrinterName, and the saved file holds
        ' the A4 paper name.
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
        ' KEY2 has no settings file, so Print first reports the failed read and then opens the
        ' settings dialog. Cancelling the dialog ends with the no-printer message, Print returns
        ' False, and no page is drawn.
        Assert.Contains(shownTexts, Function(t) t.Contains("設定ファイルの読み込みに失敗しました。"))
        Assert.Contains(shownTexts, Function(t) t.Contains("使用するプリンタが設定されていないため処理を中断します。"))
        Assert.Empty(_pages)
    End Sub

    <Fact>
    Public Sub PrintsAllPagesOrARangeToThePdfPrinter()
        Directory.CreateDirectory(_pdfDir)
        Dim pm = NewManager("KEY3")
        Assert.True(ChoosePdfPrinter(pm))
        ' Files that exist before printing are left out, so only the new PDF is counted.
        Dim before = New HashSet(Of String)(Directory.GetFiles(_pdfDir))
        FormTestHelper.WithDialogs(Sub() Assert.True(pm.Print()), AddressOf AnswerPrinting)
        Assert.Equal({"Print1", "Print2", "Print3"}, _pages)
        Assert.Equal(3, PrintedPdfPages(before))
        _pages.Clear()
        before = New HashSet(Of String)(Directory.GetFiles(_pdfDir))
        ' The last two arguments reach the handler as the range 2 to 3, so only those two pages
        ' are drawn and printed.
        FormTestHelper.WithDialogs(Sub() Assert.True(pm.Print(PrintPageExEventArgs.PrintTypeList.Print, 1, True, 2, 3)), AddressOf AnswerPrinting)
        Assert.Equal({"Print2", "Print3"}, _pages)
        Assert.Equal(2, PrintedPdfPages(before))
    End Sub

    <Fact>
    Public Sub TheChosenPaperIsPrintedAndThePrinterDefaultIsKept()
        Directory.CreateDirectory(_pdfDir)
        Dim pm = NewManager("KEY5")
        FormTestHelper.WithDialogs(Sub() Assert.True(pm.ShowPrintDialog()),
                                   Function(f)
                                       ' The paper list is the combo box that offers A5. Choosing
                                       ' it makes the PDF page 420 by 594 points, the A5 size.
                                       Dim paper = FormTestHelper.AllControls(f).OfType(Of ComboBox)().First(Function(c) c.Items.Cast(Of Object)().Any(Function(i) i.ToString() = "A5"))
                                       paper.SelectedItem = paper.Items.Cast(Of Object)().First(Function(i) i.ToString() = "A5")
                                       Return FormTestHelper.ClickButton(f, "OK")
                                   End Function)
        Dim before = New HashSet(Of String)(Directory.GetFiles(_pdfDir))
        FormTestHelper.WithDialogs(Sub() Assert.True(pm.Print()), AddressOf AnswerPrinting)
        Assert.Contains("/MediaBox [0 0 420 594]", PrintedPdf(before))
        ' With the printer's default paper and tray, a setting just made prints without asking again.
        Dim byDefault As New PrintManagerEx With {.PrintSettingAccessKey = "KEY6"}
        AddHandler byDefault.PrintPageEx, Sub(sender, e, s) e.HasMorePages = False
        Assert.True(ChoosePdfPrinter(byDefault))
        FormTestHelper.WithDialogs(Sub() Assert.True(byDefault.Print()), AddressOf AnswerPrinting)
    End Sub

    <Fact>
    Public Sub PreviewShowsThePages()
        Dim pm = NewManager("KEY4")
        Assert.True(ChoosePdfPrinter(pm))
        Dim result As Boolean
        ' Returning False closes the preview window, whose text shows 1 / 3. The first three
        ' recorded pages are the three preview pages.
        Dim shown = FormTestHelper.WithDialogs(Sub() result = pm.Preview(), Function(f) False)
        Assert.True(result, String.Join("|", shown))
        Assert.Contains("1 / 3", Assert.Single(shown))
        Assert.Equal({"PreView1", "PreView2", "PreView3"}, _pages.Take(3))
    End Sub

End Class
