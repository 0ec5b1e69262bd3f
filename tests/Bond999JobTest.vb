Imports System.IO
Imports CalviRex

<Collection("Forms")>
Public Class Bond999JobTest

    <Fact>
    Public Sub ExtractThenOutputWritesQuotedResultFile()
        Dim root = FormTestHelper.NewDataRoot()
        Dim csv = FormTestHelper.WriteCsv(root, "sample.csv", "名前,住所" & vbCrLf & "山田,""東京,千代田""" & vbCrLf)
        Dim frm = FormTestHelper.OpenEditor()
        Try
            frm.txtImport.Text = csv
            frm.btnFnc21.PerformClick()
            Assert.Equal(2, frm.dgvCsv.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
            Assert.Equal("1", frm.dgvCsv.Columns(0).HeaderText)
            Dim seen = FormTestHelper.WithDialogs(Sub() frm.btnFnc01.PerformClick(),
                                                  Function(f) FormTestHelper.ClickButton(f, "はい", "Yes", "OK"))
            Dim result = Path.Combine(root, "【結果】sample.csv")
            Assert.True(File.Exists(result), String.Join("|", seen.Select(Function(f) FormTestHelper.ShownText(f))))
            Assert.Equal("""名前"",""住所""" & vbCrLf & """山田"",""東京,千代田""" & vbCrLf, File.ReadAllText(result, FormTestHelper.Sjis))
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
