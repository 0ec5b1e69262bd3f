Imports System.IO
Imports System.Text

Namespace Norroto.West.Core.IO
    ''' <summary>
    ''' CSVファイルを出力するクラスです。Shift_JISで書き込み、レコードの終わりはCRLFです。
    ''' </summary>
    Public Class ExportCsvWriter
        Implements IDisposable

        ''' <summary>
        ''' Created by Open; the Write methods need Open to have run first.
        ''' </summary>
        Private _writer As StreamWriter
        ''' <summary>
        ''' Counts the fields written to the current record, so a delimiter goes before every field
        ''' except the first.
        ''' </summary>
        Private _fieldCount As Integer = 0

        ''' <summary>
        ''' すべての項目をダブルクォーテーションで囲む場合はTrueです。
        ''' Falseの場合は区切り文字、ダブルクォーテーション、改行を含む項目だけを囲みます。
        ''' </summary>
        Public Property IsEncircle() As Boolean

        ''' <summary>
        ''' 項目の区切り文字です。
        ''' </summary>
        Public Property Delimiter() As String = ","

        ''' <summary>
        ''' 出力するファイルを開きます。isAppend=Trueの場合は既存のファイルに追記します。
        ''' </summary>
        Public Sub Open(ByVal filePath As String, ByVal isAppend As Boolean)
            ' Code page 932 is Shift_JIS. With isAppend=False, an existing file is overwritten.
            _writer = New StreamWriter(filePath, isAppend, Encoding.GetEncoding(932))
            ' Sets CRLF explicitly, so WriteFieldEnd ends records the same way on every platform.
            _writer.NewLine = vbCrLf
            _fieldCount = 0
        End Sub

        ''' <summary>
        ''' 現在のレコードに項目を追加します。
        ''' </summary>
        Public Sub WriteFieldAppend(ByVal value As String)
            ' Nothing is written as an empty field.
            If value Is Nothing Then value = ""
            If _fieldCount > 0 Then _writer.Write(Delimiter)
            ' A field is quoted if IsEncircle is set or it holds the delimiter, a quote, CR or LF.
            ' For example, a,b becomes "a,b", and say "x" becomes "say ""x""" with the inner
            ' quotes doubled.
            If IsEncircle OrElse value.Contains(Delimiter) OrElse value.Contains("""") _
                OrElse value.Contains(vbCr) OrElse value.Contains(vbLf) Then
                value = """" & value.Replace("""", """""") & """"
            End If
            _writer.Write(value)
            _fieldCount += 1
        End Sub

        ''' <summary>
        ''' 現在のレコードを終了します。
        ''' </summary>
        Public Sub WriteFieldEnd()
            ' Ends the record with CRLF and resets the count, so the next record starts without a
            ' leading delimiter.
            _writer.WriteLine()
            _fieldCount = 0
        End Sub

        ''' <summary>
        ''' Disposing flushes and closes the file. Setting the field to Nothing means a second
        ''' Dispose call does nothing.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If _writer IsNot Nothing Then
                _writer.Dispose()
                _writer = Nothing
            End If
        End Sub

    End Class
End Namespace
