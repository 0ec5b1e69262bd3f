' Loads a comma-separated file read as Shift_JIS into the DataTable csvRecords, shows it in
' dgvCsv, lets the user edit rows and columns, and writes the table back out as a CSV beside the
' source file. Every button handler works on csvRecords, so the grid shows table changes without
' extra copying. Renumbering columns rebinds the grid and reapplies the sort setting from
' chkColumnSort. Reading also saves the file setting that the control-cleared handler later
' reloads.
Imports System.Text
Imports Norroto.West.Core
Imports Norroto.West.Core.Forms
Imports Norroto.West.Core.IO
Imports System.IO
Imports CalviRex.Utility

Namespace CalviRex
Public Class Bond999
    Inherits FormExMain
    ''' <summary>
    ''' Shared by every handler; each load rebuilds it and names its columns "1", "2", … by
    ''' position.
    ''' </summary>
    Private csvRecords As New DataTable

    ''' <summary>
    ''' Clears the form's controls when it opens.
    ''' </summary>
    Private Sub Bond899_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ControlInit()
        ControlBaind()
    End Sub

    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ofdImport.ShowDialog(False)
    End Sub

    ''' <summary>
    ''' Validates the body panel and asks for confirmation before writing; a No answer leaves
    ''' nothing written.
    ''' </summary>
    Private Sub btnFnc01_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc01.Click
        If Not BodyErrorCheck() Then
            MyErrorShow()
            Exit Sub
        End If
        If MessageBoxExBase.ShowQues(EnumType.MsgEnumQuestion.Excute, False) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' ファイル出力
        ImportFile()

        ' Moves input focus forward and reports completion only after ImportFile has returned.
        InputAreaMoveNext()
        MessageBoxExBase.ShowInformation(EnumType.MsgEnumInformation.ExcuteComp)
    End Sub

    ''' <summary>
    ''' Shows the detected encoding's name and code page for the path in txtImport, without reading
    ''' the file into the table.
    ''' </summary>
    Private Sub btnFnc03_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc03.Click
        Dim FilePath As String = txtImport.Text
        Me.MyErrorClear()

        ' 画面情報チェック
        If Not File.Exists(FilePath) Then
            Me.MyErrorAdd("ファイルが存在しません", txtImport)
            MyErrorShow()
            Exit Sub
        End If

        Dim enc As Encoding = CharacterSetUtility.DetectFileEncoding(FilePath)
        Dim detectInfo As New StringBuilder()
        detectInfo.Append("[判定結果] : ").AppendLine(enc.EncodingName)
        detectInfo.Append("[コードページ] : ").AppendLine(enc.CodePage.ToString())
        detectInfo.AppendLine()
        detectInfo.AppendLine("※データ量が少ない場合は正しく判定されない場合があります。")
        MessageBoxExBase.ShowInformation(detectInfo.ToString())
    End Sub

    ''' <summary>
    ''' Scans every character of every table cell and reports each control character it finds as its
    ''' own error entry.
    ''' </summary>
    Private Sub btnFnc04_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc04.Click
        Dim errFlg As Boolean = False

        Me.MyErrorClear()

        ' 制御文字があった場合、セルの背景を赤にする
        For row As Integer = 0 To csvRecords.Rows.Count - 1
            Dim csvRow As DataRow = csvRecords.Rows(row)
            For col As Integer = 0 To csvRecords.Columns.Count - 1
                Dim data As String = csvRow.Item(col).ToString()
                For i As Integer = 0 To data.Length - 1
                    If CharacterCode.ExistsControlCharacter(data.Chars(i)) Then
                        ' The cell of the grid row that shows this DataRow; on a sorted grid its index
                        ' differs from the table's. The message below gives the table's row.
                        For Each gridRow As System.Windows.Forms.DataGridViewRow In dgvCsv.Rows
                            If TypeOf gridRow.DataBoundItem Is DataRowView AndAlso CType(gridRow.DataBoundItem, DataRowView).Row Is csvRow Then
                                gridRow.Cells(col).Style.BackColor = Color.Red
                            End If
                        Next

                        Dim msg As New StringBuilder
                        msg.Append("行:").Append((row + 1).ToString()).Append(" ")
                        msg.Append("列:").Append((col + 1).ToString()).Append(" ")
                        msg.Append("文字の場所:").Append((i + 1).ToString()).Append(" ")
                        ' The code is lowercase hex without padding, so a character with code 27
                        ' is shown as "1b".
                        msg.Append("文字コード:").Append(Convert.ToString(Convert.ToInt32(data.Chars(i)), 16))
                        Me.MyErrorAdd(msg.ToString(), Nothing)

                        errFlg = True
                    End If
                Next
            Next
        Next
        If errFlg Then
            MyErrorShow()
        End If
    End Sub

#Region "Bodyエリアエラーチェック"
    ''' <summary>
    ''' Returns False as soon as MyErrorCheck fails on pnlBody; the errors it collected stay for
    ''' MyErrorShow.
    ''' </summary>
    Private Function BodyErrorCheck() As Boolean

        ' エラー情報初期化
        Me.MyErrorClear()

        ' エラーチェックを実行
        If Not Me.MyErrorCheck(pnlBody) Then
            Return False
        End If

        Return True
    End Function
#End Region

#Region "データ削除＆インポート"
    ''' <summary>
    ''' The Finally block closes the wait window even if writing throws.
    ''' </summary>
    Private Sub ImportFile()

        btnFnc01.WaitWindowLoad()
        Try
            btnFnc01.WaitWindowMessage = "出力中"
            WriteExportData()
        Finally
            btnFnc01.WaitWindowClose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes csvRecords to a file in the source file's folder and returns True once the writer is
    ''' disposed.
    ''' </summary>
    Private Function WriteExportData() As Boolean

        btnFnc01.WaitWindowMessage = "結果ファイルを生成しています。"
        '出力フォルダショートカットの取得
        Dim folderName As String = Path.GetDirectoryName(txtImport.Text)

        ' For example, C:\data\in.txt gives the output file C:\data\【結果】in.csv; the extension is
        ' always .csv.
        Dim outFileName As String = "【結果】" & Path.GetFileNameWithoutExtension(txtImport.Text) & ".csv"
        folderName = Path.Combine(folderName, outFileName)

        Using writer As New ExportCsvWriter
            writer.IsEncircle = True
            writer.Open(folderName, False)

            ' データをループし出力
            For row As Integer = 0 To csvRecords.Rows.Count - 1
                Dim csvRow As DataRow = csvRecords.Rows(row)
                With writer
                    For col As Integer = 0 To csvRecords.Columns.Count - 1
                        .WriteFieldAppend(csvRow.Item(col).ToString())
                    Next
                    ' Ends the current record after its fields have been appended.
                    .WriteFieldEnd()
                End With
            Next
        End Using
        Return True
    End Function


#End Region

#Region "初期化処理"
    ''' <summary>
    ''' Shows the application version, then clears all of the form's controls.
    ''' </summary>
    Private Sub ControlInit()

        Me.lblVersion.Text = My.Application.Info.Version.ToString()
        Me.MyControlClear(Me)
    End Sub

    Private Sub ControlBaind()

    End Sub
#End Region

    ''' <summary>
    ''' Reloads ofdImport's stored file setting whenever the form's controls are cleared.
    ''' </summary>
    Private Sub Boundary_MyControlCleared(ByVal sender As Object, ByVal e As MyControlClearedEventArgs) Handles Me.MyControlCleared
        Me.ofdImport.ReadFileSetting()
    End Sub

    ''' <summary>
    ''' 抽出ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFnc21_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc21.Click
        ' A column sort of the grid stays on the table's view; it names a column removed here.
        csvRecords.DefaultView.Sort = String.Empty
        csvRecords.Columns.Clear()
        csvRecords.Clear()

        Dim FilePath As String = txtImport.Text

        Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(FilePath, Encoding.GetEncoding(932))  '文字コードShift_JISで読み取り
        parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
        parser.Delimiters = New String() {","}

        parser.HasFieldsEnclosedInQuotes = True
        ' Quoted fields may contain commas, and spaces around each field are trimmed.
        parser.TrimWhiteSpace = True

        ' The first record fixes the column count and names the columns "1", "2", … A later record
        ' with more fields adds the columns it needs, named the same way.
        If Not parser.EndOfData Then
            Dim Fields As String() = parser.ReadFields()
            Dim Columns As Integer = Fields.Length
            Dim dr As DataRow = csvRecords.NewRow()
            For i As Integer = 0 To Columns - 1
                csvRecords.Columns.Add(New DataColumn(CStr(i + 1)))
                dr(i) = Fields(i)
            Next
            csvRecords.Rows.Add(dr)
        End If

        ' For example, if the first record is "a,b,c", the table gets columns "1" to "3"; if a
        ' later record is "x,y,z,w", it adds column "4", and the earlier rows hold DBNull there.
        Dim dataRowCounter As Integer = 2 '一行目の見出しをデータカウントするので初期値として2を代入
        While Not parser.EndOfData

            Dim Fields As String() = parser.ReadFields()
            Dim Columns As Integer = Fields.Length '列数取得

            Dim dr As DataRow = csvRecords.NewRow()

            dr(0) = dataRowCounter

            For i As Integer = 0 To Columns - 1
                If i >= csvRecords.Columns.Count Then csvRecords.Columns.Add(New DataColumn(CStr(i + 1)))
                dr(i) = Fields(i) '一列ずつデータセット
            Next

            ' Fields that a short record does not supply stay DBNull.
            csvRecords.Rows.Add(dr)
            dataRowCounter += 1
        End While
        parser.Close()

        ' Each column's sorting follows 列ソート有効, which flips it when checked or unchecked.
        dgvCsv.DataSource = csvRecords
        For Each dc As System.Windows.Forms.DataGridViewColumn In dgvCsv.Columns
            dc.SortMode = If(chkColumnSort.Checked, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
        Next

        InputAreaMoveNext()

        ' Stores the file setting only after the whole file has been read and bound.
        ofdImport.SaveFileSetting()
    End Sub

    Private Sub chkColumnSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkColumnSort.CheckedChanged
        For Each dc As System.Windows.Forms.DataGridViewColumn In dgvCsv.Columns
            If dc.SortMode = DataGridViewColumnSortMode.NotSortable Then
                dc.SortMode = DataGridViewColumnSortMode.Automatic
            Else
                dc.SortMode = DataGridViewColumnSortMode.NotSortable
            End If
        Next
    End Sub

    Private Sub btnFnc05_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc05.Click
        ' 行追加
        Dim row As DataRow = csvRecords.NewRow
        ' The blank row is inserted above the DataRow that the first selected cell's row shows, so
        ' at least one cell must be selected. The new-row line shows none and adds at the end.
        Dim pos As Integer = dgvCsv.SelectedCells(0).RowIndex
        ' For example, if the selected grid row shows the table's third row, pos becomes 2 and the
        ' blank row goes before it.
        If Not dgvCsv.Rows(pos).IsNewRow Then pos = csvRecords.Rows.IndexOf(CType(dgvCsv.Rows(pos).DataBoundItem, DataRowView).Row)
        csvRecords.Rows.InsertAt(row, pos)
    End Sub

    Private Sub btnFnc06_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc06.Click
        ' 行削除

        Dim col As Integer = dgvCsv.CurrentCell.ColumnIndex
        ' Saves the column and grid row so that the current cell can be placed after the removal.
        Dim lnum As Integer = dgvCsv.CurrentCell.RowIndex

        ' The row that the grid row shows; on a sorted grid its index differs from the table's.
        csvRecords.Rows.Remove(CType(dgvCsv.CurrentRow.DataBoundItem, DataRowView).Row)

        ' Moves the current cell up one row unless the removed row was at the top, in which case
        ' row 0 now shows the next row.
        If lnum - 1 >= 0 Then
            lnum = lnum - 1
        End If

        Me.dgvCsv.CurrentCell = dgvCsv(col, lnum)
    End Sub

    Private Sub btnFnc07_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc07.Click
    End Sub

    Private Sub btnFnc08_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc08.Click
        ' 列削除

        Dim col As Integer = dgvCsv.CurrentCell.ColumnIndex
        Dim lnum As Integer = dgvCsv.CurrentCell.RowIndex

        ' Uses the grid column index as the table column index.
        csvRecords.Columns.RemoveAt(col)

        If col - 1 >= 0 Then
            col = col - 1
        End If

        ' Renames the remaining columns in sequence; for example, deleting column "2" of "1", "2",
        ' "3" leaves "1", "2".
        btnFnc11.PerformClick()
        ' The current cell moves one column left, or stays at column 0.
        Me.dgvCsv.CurrentCell = dgvCsv(col, lnum)
    End Sub

    Private Sub btnFnc11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFnc11.Click
        ' 列番号 振り直し
        For i As Integer = 0 To csvRecords.Columns.Count - 1
            ' Renaming follows the current column order, so names always run from 1 to the column
            ' count.
            csvRecords.Columns.Item(i).ColumnName = (i + 1).ToString()
        Next
        ' Mono's DataGridView does not regenerate its columns when the bound table's columns change,
        ' so the table is bound again, as the grid on .NET does by itself.
        dgvCsv.DataSource = Nothing
        dgvCsv.DataSource = csvRecords
        ' Rebinding creates new grid columns, so their sort mode is set again from the check box.
        For Each dc As System.Windows.Forms.DataGridViewColumn In dgvCsv.Columns
            dc.SortMode = If(chkColumnSort.Checked, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
        Next
    End Sub
End Class
End Namespace
