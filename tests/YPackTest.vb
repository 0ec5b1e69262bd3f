Imports System.IO
Imports System.Text
Imports Norroto.West.Core.Forms
Imports Norroto.West.Core.GaldenexService
Imports Norroto.West.Core.GaldenexService.EnumType
Imports Norroto.West.Core.GaldenexService.Intfs

Public Class YPackTest

    ''' <summary>
    ''' Receives the fields that the reader cuts from each line of the post master.
    ''' </summary>
    Public Class PostRow
        Implements IYPackPostEntity
        Public Property RecordKbn As String Implements IYPackPostEntity.RecordKbn
        Public Property KeyCode As String Implements IYPackPostEntity.KeyCode
        Public Property SiwakeCodeTq As String Implements IYPackPostEntity.SiwakeCodeTq
        Public Property SiwakeCodeMl As String Implements IYPackPostEntity.SiwakeCodeMl
        Public Property AcceptDate As String Implements IYPackPostEntity.AcceptDate
        Public Property Kbn As String Implements IYPackPostEntity.Kbn
        Public Property Filler As String Implements IYPackPostEntity.Filler
        Public Property CreateDate As String Implements IYPackPostEntity.CreateDate
    End Class

    ''' <summary>
    ''' Receives the fields that the reader cuts from each line of the time master.
    ''' </summary>
    Public Class TimeRow
        Implements IYPackTimeEntity
        Public Property HtBaseNo As String Implements IYPackTimeEntity.HtBaseNo
        Public Property SiwakeCodeTq As String Implements IYPackTimeEntity.SiwakeCodeTq
        Public Property ServiceLevel As String Implements IYPackTimeEntity.ServiceLevel
        Public Property DeliveryTimes As String Implements IYPackTimeEntity.DeliveryTimes
        Public Property AcceptDate As String Implements IYPackTimeEntity.AcceptDate
        Public Property Kbn As String Implements IYPackTimeEntity.Kbn
        Public Property Filler As String Implements IYPackTimeEntity.Filler
        Public Property CreateDate As String Implements IYPackTimeEntity.CreateDate
    End Class

    ' 50 bytes: kbn 1, key 11, tq 7, ml 7, accept 8, kbn 2, filler 6, create 8
    Private Const Post1 As String = "11000001    0101001020100120260101        20251201"
    Private Const Post2 As String = "11000002    0101002020100220250401  X     20251201"
    ' 40 bytes: base 3, tq 7, level 2, times 2, accept 8, kbn 2, filler 8, create 8
    Private Const Time1 As String = "0010101001039920250101          20251201"
    Private Const Time2 As String = "0010101001020420260101          20251201"

    ''' <summary>
    ''' xUnit builds an instance per test, so each test writes into a folder of its own.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "ypack_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
    End Sub

    Private Function WriteFile(ByVal name As String, ParamArray lines As String()) As String
        Dim p = Path.Combine(_dir, name)
        ' Writes the text in code page 932 with each line ended by CRLF. With no lines the file is
        ' empty, which the no-rows case relies on.
        File.WriteAllText(p, String.Join(vbCrLf, lines) & If(lines.Length > 0, vbCrLf, ""), Encoding.GetEncoding(932))
        Return p
    End Function

    ''' <summary>Writes a stored (-lh0-, level 0) LHA archive of the given files.</summary>
    Private Function WriteLzh(ByVal name As String, ParamArray files As String()) As String
        Dim p = Path.Combine(_dir, name)
        Using fs As New FileStream(p, FileMode.Create)
            For Each f In files
                Dim data = File.ReadAllBytes(f)
                Dim fileName = Encoding.ASCII.GetBytes(Path.GetFileName(f))
                ' Computes the CRC-16 with the reflected polynomial A001, bit by bit over each
                ' byte; LHA headers carry this checksum for the file data.
                Dim crc As Integer = 0
                For Each b In data
                    crc = crc Xor b
                    For i = 1 To 8
                        crc = If((crc And 1) <> 0, (crc >> 1) Xor &HA001, crc >> 1)
                    Next
                Next
                ' The header after its two leading bytes holds: the method -lh0-, a stored method,
                ' so the packed and original sizes are both the data length; four fixed bytes; two
                ' more fixed bytes; the name length and the name; and the CRC.
                Dim h As New List(Of Byte)
                h.AddRange(Encoding.ASCII.GetBytes("-lh0-"))
                h.AddRange(BitConverter.GetBytes(data.Length))
                h.AddRange(BitConverter.GetBytes(data.Length))
                h.AddRange(BitConverter.GetBytes(&H5A210000))
                h.Add(&H20) : h.Add(0) : h.Add(CByte(fileName.Length))
                h.AddRange(fileName)
                h.AddRange(BitConverter.GetBytes(CUShort(crc)))
                ' The two leading bytes are the header length and the low byte of the sum of the
                ' header bytes; neither byte counts itself.
                fs.WriteByte(CByte(h.Count))
                fs.WriteByte(CByte(h.Sum(Function(b) CInt(b)) And &HFF))
                fs.Write(h.ToArray(), 0, h.Count)
                fs.Write(data, 0, data.Length)
            Next
            ' A zero header length ends the archive.
            fs.WriteByte(0)
        End Using
        ' The source files are deleted, so the masters exist only inside the archive and a later
        ' WriteFile can reuse the same names.
        For Each f In files
            File.Delete(f)
        Next
        Return p
    End Function

    <Fact>
    Public Sub ReadsThePostMasterWithFormattedDates()
        ' ReadEntitys(1) is the record read from Post2.
        Dim result = New YPackReader().ReadFilePost(Of PostRow)(WriteFile("YMSTPOST.DAT", Post1, Post2))
        Assert.Equal(YPackReadErrorList.None, result.ErrorType)
        Assert.Equal(2, result.ReadEntitys.Count)
        Assert.Equal("1000002", result.ReadEntitys(1).KeyCode)
        Assert.Equal("0101002", result.ReadEntitys(1).SiwakeCodeTq)
        Assert.Equal("2025/04/01", result.ReadEntitys(1).AcceptDate)
        Assert.Equal("X", result.ReadEntitys(1).Filler)
    End Sub

    <Fact>
    Public Sub ReadsTheTimeMaster()
        ' With IsDateFormat False, the accept date stays as eight digits.
        Dim result = New YPackReader With {.IsDateFormat = False}.ReadFileTime(Of TimeRow)(WriteFile("YMSTTIME.DAT", Time1, Time2))
        Assert.Equal(YPackReadErrorList.None, result.ErrorType)
        Assert.Equal("99", result.ReadEntitys(0).DeliveryTimes)
        Assert.Equal("20260101", result.ReadEntitys(1).AcceptDate)
    End Sub

    <Theory>
    <InlineData("short", YPackReadErrorList.LengthUnMatch)>
    <InlineData("wide", YPackReadErrorList.IncludedWideChar)>
    <InlineData("empty field", YPackReadErrorList.ItemEmpty)>
    <InlineData("bad date", YPackReadErrorList.ItemEightNumber)>
    <InlineData("no rows", YPackReadErrorList.ImportFileEmpty)>
    Public Sub BadPostFilesStopWithTheirError(ByVal kind As String, ByVal expected As YPackReadErrorList)
        Dim lines As String()
        ' Each case breaks one rule. "short" cuts Post2 to 49 characters. "wide" swaps a key digit
        ' for ア and drops a space; ア takes two bytes in code page 932, so the line still has 50
        ' bytes and only the wide character fails. "empty field" blanks the whole SiwakeCodeTq
        ' field. "bad date" puts 202601AB in the accept date. "no rows" writes an empty file.
        Select Case kind
            Case "short" : lines = {Post1, Post2.Substring(0, 49)}
            Case "wide" : lines = {"1ア000001   0101001020100120260101        20251201"}
            Case "empty field" : lines = {"11000001           020100120260101        20251201"}
            Case "bad date" : lines = {"11000001    01010010201001202601AB        20251201"}
            Case Else : lines = {}
        End Select
        Dim result = New YPackReader().ReadFilePost(Of PostRow)(WriteFile("YMSTPOST.DAT", lines))
        Assert.Equal(expected, result.ErrorType)
        Assert.NotEqual("", result.ErrorMessage)
    End Sub

    <Fact>
    Public Sub ReadsBothMastersFromTheArchive()
        ' pack.lzh holds both masters and post.lzh holds only the post master, so asking post.lzh
        ' for the time master gives ArchiveFileUnMatch.
        Dim arc = WriteLzh("pack.lzh", WriteFile("YMSTPOST.DAT", Post1, Post2), WriteFile("YMSTTIME.DAT", Time1))
        Dim postOnly = WriteLzh("post.lzh", WriteFile("YMSTPOST.DAT", Post1))
        Dim work = Path.Combine(_dir, "work")
        Directory.CreateDirectory(work)
        ' One reader serves every call. A missing archive gives FileNotFound, and a missing folder
        ' in the second argument gives ExportDirNotFound.
        Dim reader As New YPackReader
        Assert.Equal(2, reader.ReadArchivePost(Of PostRow)(arc, work).ReadEntitys.Count)
        Dim time = reader.ReadArchiveTime(Of TimeRow)(arc, work)
        Assert.Equal(YPackReadErrorList.None, time.ErrorType)
        Assert.Equal("0101001", Assert.Single(time.ReadEntitys).SiwakeCodeTq)
        Assert.Equal(YPackReadErrorList.ArchiveFileUnMatch, reader.ReadArchiveTime(Of TimeRow)(postOnly, work).ErrorType)
        Assert.Equal(YPackReadErrorList.FileNotFound, reader.ReadArchivePost(Of PostRow)(Path.Combine(_dir, "none.lzh"), work).ErrorType)
        Assert.Equal(YPackReadErrorList.ExportDirNotFound, reader.ReadArchivePost(Of PostRow)(arc, Path.Combine(_dir, "none")).ErrorType)
    End Sub

    <Fact>
    Public Sub DeliveryIsCheckedAgainstTheRowInForceOnThePickupDate()
        ' Both rows share one SiwakeCodeTq. As the assertions show, the checker uses the row whose
        ' accept date is the latest one not after the pickup date, so 2025 pickups use Time1 and
        ' 2026 pickups use Time2.
        Dim rows = New YPackReader().ReadFileTime(Of TimeRow)(WriteFile("YMSTTIME.DAT", Time1, Time2)).ReadEntitys
        Dim checker As New YPackTimeChecker(Of Integer)
        ' 2025 row: level 03 (two days on), no slot on the earliest day
        Assert.Equal(CanDeliveryResultList.OK, checker.CanDelivery(rows, "2025/12/01", "2025/12/04", "04").ResultCode)
        ' For a pickup on 2025/12/01, the 12/02 delivery is too early, 12/03 is allowed only
        ' without a slot, and 12/04 with slot 04 passes.
        Assert.Equal(CanDeliveryResultList.DateOver, checker.CanDelivery(rows, "2025/12/01", "2025/12/02", "").ResultCode)
        Assert.Equal(CanDeliveryResultList.TimeSelected, checker.CanDelivery(rows, "2025/12/01", "2025/12/03", "04").ResultCode)
        Assert.Equal(CanDeliveryResultList.OK, checker.CanDelivery(rows, "2025/12/01", "2025/12/03", "").ResultCode)
        ' 2026 row: level 02 (next day), slots from 04
        Assert.Equal(CanDeliveryResultList.TimeOver, checker.CanDelivery(rows, "2026/02/01", "2026/02/02", "02").ResultCode)
        Assert.EndsWith("最短配達可能日時：2026/02/02 04。", checker.CanDelivery(rows, "2026/02/01", "2026/02/01", "").ErrorMessage)
        Assert.Equal(CanDeliveryResultList.OK, checker.CanDelivery(rows, "2026/02/01", "2026/02/02", "06").ResultCode)
        Assert.Equal("2026/02/02", checker.CanDelivery(rows, "2026/02/01", "2026/02/02", "06").DeliverySDate)
        ' no row for the sorting code, or none in force yet
        Assert.Equal(CanDeliveryResultList.MasterNotFound, checker.CanDelivery(New List(Of TimeRow), "2026/02/01", "2026/02/02", "").ResultCode)
        ' A pickup in 2024 comes before both rows' accept dates, so no row is in force.
        Assert.Equal(CanDeliveryResultList.MasterNotFound, checker.CanDelivery(rows, "2024/02/01", "2024/02/05", "").ResultCode)
    End Sub

End Class
