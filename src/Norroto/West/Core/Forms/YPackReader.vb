' Reads the post-code sorting master and the time-band service-level master out of an archive into
' lists of entity types that the caller supplies. A ReadArchive call first picks the extraction
' directory. UnCompress then checks the archive, the directory, the member name and the overwrite
' policy, and extracts that one member. The matching ReadFile call parses it, and the extracted
' file is deleted afterwards. Parsing takes Shift_JIS fixed-width lines, validates each row and
' field, and stops at the first bad one. Failures come back through ErrorType and ErrorMessage on
' the result entity instead of being thrown, and YPackLineRead reports progress by row number.
Imports System.IO
Imports System.Text
Imports Norroto.West.Core.GaldenexService.Entity
Imports Norroto.West.Core.GaldenexService.EnumType

Namespace Norroto.West.Core.Forms

    ''' <summary>
	''' ヤマトマスタパック読み込みコンポーネント
	''' </summary>
	''' <remarks></remarks>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.UserControl))> _
    Public Class YPackReader
        Inherits System.ComponentModel.Component

#Region "プロパティ関連 - パス・ファイル名など -"
        ''' <summary>
        ''' ヤマトマスタパック内 郵便番号対応仕分マスタファイル名
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - パス・ファイル名など")> _
        <System.ComponentModel.DefaultValue("YMSTPOST.DAT")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("圧縮ファイルに格納されている[ 郵便番号対応仕分マスタ ]のファイル名を取得／設定します。")> _
        Public Property FileNamePost() As String = "YMSTPOST.DAT"
        ''' <summary>
        ''' ヤマトマスタパック内 行政コードマスタファイル名
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - パス・ファイル名など")> _
        <System.ComponentModel.DefaultValue("YMSTJIS5.DAT")> _
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Description("圧縮ファイルに格納されている[ 行政コードマスタ ]のファイル名を取得／設定します。")> _
        Public Property FileNameJis5() As String = "YMSTJIS5.DAT"
        ''' <summary>
        ''' ヤマトマスタパック内 時間帯判定サービスレベルマスタファイル名
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - パス・ファイル名など")> _
        <System.ComponentModel.DefaultValue("YMSTTIME.DAT")> _
        <System.ComponentModel.BrowsableAttribute(True)> _
        <System.ComponentModel.Description("圧縮ファイルに格納されている[ 時間帯判定サービスレベルマスタ ]のファイル名を取得／設定します。")> _
        Public Property FileNameTime() As String = "YMSTTIME.DAT"
        ''' <summary>
        ''' ヤマトマスタパック内 発ベースNo.別サービスレベルマスタタファイル名
        ''' ※未対応
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - パス・ファイル名など")> _
        <System.ComponentModel.DefaultValue("YMSTMTRX.DAT")> _
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Description("圧縮ファイルに格納されている[ 発ベースNo.別サービスレベルマスタ ]のファイル名を取得／設定します。")> _
        Public Property FileNameMtrx() As String = "YMSTMTRX.DAT"
        ''' <summary>
        ''' ヤマトマスタパック内 地域マスタファイル名
        ''' ※未対応
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - パス・ファイル名など")> _
        <System.ComponentModel.DefaultValue("YMSTAREA.DAT")> _
        <System.ComponentModel.BrowsableAttribute(False)> _
        <System.ComponentModel.Description("圧縮ファイルに格納されている[ 地域マスタ ]のファイル名を取得／設定します。")> _
        Public Property FileNameArea() As String = "YMSTAREA.DAT"
        ''' <summary>
        ''' 圧縮ファイルの解凍ディレクトリ
        ''' </summary>
        ''' <remarks></remarks>
        Protected Friend _archiveWrokDirectory As String = ""
        ''' <summary>
        ''' 圧縮ファイルの解凍ディレクトリ
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - パス・ファイル名など")> _
        <System.ComponentModel.DefaultValue("")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("圧縮ファイル解凍先を取得／設定します。終端の￥マークはあってもなくても可能。このプロパティを空白にするとシステムのTempフォルダが使用されます。")> _
        Public Overridable Property ArchiveWrokDirectory() As String
            Get
                ' Returns the stored value as it is, which may be empty. The fallback to the
                ' system temp folder happens only in GetArchiveWrokDirectory, which only the
                ' single-argument ReadArchive overloads use.
                Return _archiveWrokDirectory
            End Get
            Set(ByVal value As String)
                _archiveWrokDirectory = value
            End Set
        End Property
        ''' <summary>
        ''' 項目_日付項目をスラッシュ付きにフォーマット
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - 動作")> _
        <System.ComponentModel.DefaultValue(True)> _
        <System.ComponentModel.Description("日付項目をスラッシュ付きにフォーマットする場合はTrueを設定してください。Trueを設定するとファイルから読込んだ日付項目を[ 99991231 → 9999/12/31 ]としてエンティティに読込みます。")> _
        <System.ComponentModel.BrowsableAttribute(True)> _
        Public Property [IsDateFormat]() As Boolean = True
        ''' <summary>
        ''' アーカイブオーバーライトモード
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - 動作")> _
        <System.ComponentModel.DefaultValue(GetType(ArchiveOverWriteMode), "SilentOverWrite")> _
        <System.ComponentModel.Description("圧縮ファイル解凍時に同名ファイルが存在した場合の動作を設定します。")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property [ArchiveOverWrite]() As ArchiveOverWriteMode = ArchiveOverWriteMode.SilentOverWrite
        ''' <summary>
        ''' Decides what UnCompress does when a file with the member's name already exists in the
        ''' extraction directory. RaiseError fails with ArchiveSameFile, SilentOverWrite extracts
        ''' over it, and QesMsgOverWrite asks the user and fails with UserCancel when the answer is
        ''' No.
        ''' </summary>
        Public Enum ArchiveOverWriteMode As Integer
            RaiseError = 0
            SilentOverWrite = 1
            QesMsgOverWrite = 2
        End Enum
        ''' <summary>
        ''' ファイルの読込み行数
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("Extend - 動作")> _
        <System.ComponentModel.DefaultValue(10000)> _
        <System.ComponentModel.Description("ヤマトマスタパックのファイルより行を読込むタイミングで生成するYPackLineReadイベントの発生タイミングをＮ行毎に発生させるか設定します。０を指定した場合は、YPackLineReadイベントを生成しません。")> _
        <System.ComponentModel.BrowsableAttribute(True)> _
        Public Property [LineReadEventCount]() As Integer = 10000
#End Region

        ''' <summary>
        ''' YPack Read Line Event
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Public Event YPackLineRead(ByVal sender As Object, ByVal e As YPackLineReadEventArgs)

        ''' <summary>
        ''' ヤマトマスタパック解凍処理
        ''' </summary>
        ''' <typeparam name="etype"></typeparam>
        ''' <param name="arcFile"></param>
        ''' <param name="expDirectory"></param>
        ''' <param name="expFileName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Friend Function UnCompress(Of etype)(ByVal arcFile As String, ByVal expDirectory As String, ByVal expFileName As String) As YPackReadResultEntity(Of etype)
            ' The type parameter only types the returned result and no entities are added here, so
            ' a result whose ErrorType is still None means the checks passed and extraction was
            ' started.
            Dim readResult As New YPackReadResultEntity(Of etype)()
            ' The archive is opened only after both the archive file and the target directory are
            ' known to exist. Each failed check has already written ErrorType and ErrorMessage
            ' into readResult before it returns False.
            If Me.IsImportFile(arcFile, readResult) = False Then
                Return readResult
            End If
            If Me.IsExportDirectory(expDirectory, readResult) = False Then
                Return readResult
            End If
            ' Archive UnLha Created
            Dim archiveLha As New Norroto.West.Core.Archive.ArchiveUnlha()
            ' Set Comp File
            archiveLha.ArcFileName = arcFile
            ' Matching is case-insensitive, so a member listed as "ymstpost.dat" satisfies the
            ' default FileNamePost of "YMSTPOST.DAT".
            If Me.IsArchiveIncludeName(archiveLha, expFileName, readResult) = False Then
                Return readResult
            End If
            ' Check Overwrite
            If File.Exists(expDirectory.TrimEnd("\"c) & "\" & expFileName) Then
                ' _archiveOverWrite is the backing field of the ArchiveOverWrite property, because
                ' Visual Basic names are case-insensitive. Only RaiseError, or a No answer under
                ' QesMsgOverWrite, sets an error here. SilentOverWrite and any other answer fall
                ' through to extraction over the existing file.
                Select Case Me._archiveOverWrite
                    Case ArchiveOverWriteMode.RaiseError
                        readResult.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.ArchiveSameFile
                        readResult.ErrorMessage = "解凍先フォルダに同名ファイルが存在します。"
                    ' Only an explicit No from ShowQues cancels; any other dialog result leaves
                    ' ErrorType at None and overwrites.
                    Case ArchiveOverWriteMode.QesMsgOverWrite
                        ' Ask User
                        If Norroto.West.Core.Forms.MessageBoxExBase.ShowQues("解凍先に同名のファイルが存在します。" & vbCrLf & "上書きしてもよろしいですか？", False) = Windows.Forms.DialogResult.No Then
                            readResult.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.UserCancel
                            readResult.ErrorMessage = "ユーザーによって処理がキャンセルされました。"
                        End If
                    Case Else
                        ' Do Nothing ( 既存ファイル上書き動作 )
                End Select
                ' ErrorType is still None here when overwriting was allowed, so control goes on to
                ' extraction.
                If readResult.ErrorType <> YPackReadErrorList.None Then
                    Return readResult
                End If
            End If
            ' Expanded Archive & Return
            archiveLha.UnCompress(expDirectory, expFileName)
            Return readResult
        End Function

        ''' <summary>
        ''' 行読み込みイベント停止値やタイミングにより行読込イベントをＲＡＩＳＥする
        ''' </summary>
        ''' <param name="rowNo"></param>
        ''' <remarks></remarks>
        Protected Friend Sub RaiseLineReadEvent(ByVal rowNo As Long)
            ' A LineReadEventCount of zero or below turns the event off completely, whatever the
            ' row number.
            If Me._lineReadEventCount <= 0 Then
                Exit Sub
            End If
            ' The event fires on row 1 and on every multiple of the count. With the default 10000,
            ' rows 1, 10000 and 20000 raise it while rows 2 and 10001 do not, so a handler sees
            ' reading start even in files shorter than the count.
            If (rowNo Mod Me._lineReadEventCount <> 0) AndAlso rowNo <> 1 Then
                Exit Sub
            End If
            ' Each event gets a new args object that carries only the current 1-based row number.
            Dim eventArgs As New YPackLineReadEventArgs()
            eventArgs.Row = rowNo
            RaiseEvent YPackLineRead(Me, eventArgs)
        End Sub

#Region "YPackService読込み処理 -"
        ''' <summary>_
        ''' 圧縮ファイル(ヤマトマスタパック)より郵便番号対応仕分マスタ情報を読込む
        ''' </summary>
        ''' <typeparam name="etype"></typeparam>
        ''' <param name="arcFile"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ReadArchivePost(Of etype As Norroto.West.Core.GaldenexService.Intfs.IYPackPostEntity)(ByVal arcFile As String) As YPackReadResultEntity(Of etype)
            ' Delegates to the two-argument overload, passing the configured work directory, or
            ' the system temp folder when ArchiveWrokDirectory is empty or Nothing.
            Return Me.ReadArchivePost(Of etype)(arcFile, Me.GetArchiveWrokDirectory)
        End Function
        ''' <summary>_
        ''' 圧縮ファイル(ヤマトマスタパック)より郵便番号対応仕分マスタ情報を読込む
        ''' </summary>
        ''' <typeparam name="etype"></typeparam>
        ''' <param name="arcFile"></param>
        ''' <param name="expDirectory"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ReadArchivePost(Of etype As Norroto.West.Core.GaldenexService.Intfs.IYPackPostEntity)(ByVal arcFile As String, ByVal expDirectory As String) As YPackReadResultEntity(Of etype)
            Dim readResult As YPackReadResultEntity(Of etype)
            ' Any extraction-stage failure (missing archive, missing directory, member not in the
            ' archive, overwrite refused) is returned unchanged, before a path is built or
            ' anything is deleted.
            readResult = Me.UnCompress(Of etype)(arcFile, expDirectory, Me.FileNamePost)
            If readResult.ErrorType <> YPackReadErrorList.None Then
                Return readResult
            End If
            ' The path is built the same way as in UnCompress, trimming a trailing backslash
            ' before adding one. So "C:\work" and "C:\work\" both give "C:\work\YMSTPOST.DAT" with
            ' the default file name.
            Dim posFileName As String = expDirectory.TrimEnd("\"c) & "\" & Me.FileNamePost
            Try
                ' Read File
                readResult = Me.ReadFilePost(Of etype)(posFileName)
            Finally
                ' Runs whether parsing succeeds, returns an error result or throws, so the
                ' extracted file does not stay in the work directory. A same-named file that
                ' extraction overwrote is removed too.
                File.Delete(posFileName)
            End Try
            Return readResult
        End Function

        ''' <summary>
        ''' ヤマトマスタパックより解凍した郵便番号対応仕訳マスタを読み込む
        ''' </summary>
        ''' <typeparam name="etype"></typeparam>
        ''' <param name="impFile"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ReadFilePost(Of etype As Norroto.West.Core.GaldenexService.Intfs.IYPackPostEntity)(ByVal impFile As String) As YPackReadResultEntity(Of etype)
            ' Public so that an already-extracted file can be parsed directly. A missing impFile
            ' surfaces as the StreamReader exception rather than as an ErrorType, and nothing is
            ' deleted afterwards.
            Dim readResult As New YPackReadResultEntity(Of etype)()
            ' Counts lines read, starting at 1, for progress events and error messages. If it is
            ' still 0 after the loop, the file was empty.
            Dim rowNo As Long = 0

            ' The file is decoded as Shift_JIS, and the length check below measures each record in
            ' that encoding against exactly 50 bytes.
            Using reader As New StreamReader(impFile, System.Text.Encoding.GetEncoding("shift_jis"))
                ' Peek returns -1 only at end of stream, so a newline after the last record does
                ' not create an extra row. A blank line in the middle is read as "" and fails the
                ' length check.
                While reader.Peek <> -1
                    ' ReadLine strips the line terminator, so the byte count checked below covers
                    ' only the record text.
                    Dim line As String = reader.ReadLine
                    ' Get ReadCount
                    rowNo += 1
                    ' Call LineReadEvent
                    Me.RaiseLineReadEvent(rowNo)
                    ' Check Records Length
                    If Me.IsRecordLength(rowNo, line, 50, readResult) = False Then
                        ' A row whose byte count is not 50 stops the whole read. Entities already
                        ' added for earlier rows stay in ReadEntitys.
                        Return readResult
                    End If
                    ' Check Records WideChar
                    If Me.IsRecordNarrowChar(rowNo, line, readResult) = False Then
                        ' The Substring offsets below are character indexes, while the field
                        ' comments give byte positions. Rows containing full-width characters stop
                        ' here, before those offsets are applied.
                        Return readResult
                    End If
                    ' Get Records
                    readResult.ReadEntitys.Add(DirectCast(Activator.CreateInstance(GetType(etype)), etype))
                    ' A new etype instance is added before its fields are checked, so when a field
                    ' check fails the partly filled entity is left as the last item in
                    ' ReadEntitys. Activator.CreateInstance needs etype to have a public
                    ' parameterless constructor.
                    With readResult.ReadEntitys.Last
                        ' レコード区分(１) 先頭１バイト
                        .RecordKbn = line.Substring(0, 1).TrimEnd()
                        ' キー部(11) 2 ～12 バイト
                        .KeyCode = line.Substring(1, 11).TrimEnd()
                        ' キー部(11) 2 ～12 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .KeyCode, "キー部", readResult) = False Then
                            ' Every field is right-trimmed before it is checked, so a field made
                            ' only of spaces counts as empty and ends the read with ItemEmpty.
                            Return readResult
                        End If
                        ' 仕分コード(宅急便)(7)13 ～19 バイト
                        .SiwakeCodeTq = line.Substring(12, 7).TrimEnd()
                        ' 仕分コード(宅急便)(7)13 ～19 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .SiwakeCodeTq, "仕分けコード(宅急便)", readResult) = False Then
                            Return readResult
                        End If
                        ' 仕分コード(ﾒｰﾙ便)(7)20 ～26 バイト
                        .SiwakeCodeMl = line.Substring(19, 7).TrimEnd()
                        ' 仕分コード(ﾒｰﾙ便)(7)20 ～26 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .SiwakeCodeMl, "仕分けコード(メール便)", readResult) = False Then
                            Return readResult
                        End If
                        ' 適用開始日(8)27 ～34 バイト
                        .AcceptDate = line.Substring(26, 8).TrimEnd()
                        ' 適用開始日(8)27 ～34 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .AcceptDate, "適用開始日", readResult) = False Then
                            Return readResult
                        End If
                        ' 適用開始日(8)27 ～34 バイト 数字チェック
                        If Me.IsItemEightNumber(rowNo, .AcceptDate, "適用開始日", readResult) = False Then
                            ' The eight-digit check sees the trimmed raw text from the file. Slash
                            ' formatting is applied only after it passes, so the check is never
                            ' run on a formatted value.
                            Return readResult
                        End If
                        ' This one property decides the form of every date field in the result:
                        ' eight raw digits when off, the slash form when on. Code that compares
                        ' these dates has to expect whichever form was configured.
                        If Me.IsDateFormat Then
                            ' 項目_日付項目をスラッシュ付きにフォーマットON時 | 文字列(9999/12/31)に変換
                            .AcceptDate = Utility.SharedFormat.DateYmdF(.AcceptDate)
                        End If
                        ' 区分(2) 35 ～36 バイト
                        .Kbn = line.Substring(34, 2).TrimEnd()
                        ' 区分(2) 35 ～36 バイト　※スペース設定以外起こり得ない
                        ' 空き(6) 37 ～42 バイト
                        .Filler = line.Substring(36, 6).TrimEnd()
                        ' 空き(6) 37 ～42 バイト　※空白以外起こり得ない
                        ' 作成日(8) 43 ～50 バイト
                        .CreateDate = line.Substring(42, 8).TrimEnd()
                        ' 作成日(8) 43 ～50 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .CreateDate, "作成日", readResult) = False Then
                            Return readResult
                        End If
                        ' 作成日(8) 43 ～50 バイト 数字チェック
                        If Me.IsItemEightNumber(rowNo, .CreateDate, "作成日", readResult) = False Then
                            Return readResult
                        End If
                        If Me.IsDateFormat Then
                            ' 項目_日付項目をスラッシュ付きにフォーマットON時 | 文字列(9999/12/31)に変換
                            .CreateDate = Utility.SharedFormat.DateYmdF(.CreateDate)
                        End If
                    End With
                End While
                ' File Empty
                If Me.IsFileEmpty(rowNo, readResult) = False Then
                    ' An empty file is reported as ImportFileEmpty only when no line was read at
                    ' all. A file that was read through without any failed check leaves this point
                    ' with ErrorType still None.
                    Return readResult
                End If
            End Using
            ' Reaching here means every row passed every check, and ReadEntitys holds one entity
            ' per line in file order.
            Return readResult
        End Function

        ''' <summary>_
        ''' 圧縮ファイル(ヤマトマスタパック)より時間帯判定サービスレベルマスタを読込む
        ''' </summary>
        ''' <typeparam name="etype"></typeparam>
        ''' <param name="arcFile"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ReadArchiveTime(Of etype As Norroto.West.Core.GaldenexService.Intfs.IYPackTimeEntity)(ByVal arcFile As String) As YPackReadResultEntity(Of etype)
            Return Me.ReadArchiveTime(Of etype)(arcFile, Me.GetArchiveWrokDirectory)
        End Function
        ''' <summary>_
        ''' 圧縮ファイル(ヤマトマスタパック)より時間帯判定サービスレベルマスタを読込む
        ''' </summary>
        ''' <typeparam name="etype"></typeparam>
        ''' <param name="arcFile"></param>
        ''' <param name="expDirectory"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ReadArchiveTime(Of etype As Norroto.West.Core.GaldenexService.Intfs.IYPackTimeEntity)(ByVal arcFile As String, ByVal expDirectory As String) As YPackReadResultEntity(Of etype)
            Dim readResult As YPackReadResultEntity(Of etype)
            readResult = Me.UnCompress(Of etype)(arcFile, expDirectory, Me.FileNameTime)
            If readResult.ErrorType <> YPackReadErrorList.None Then
                Return readResult
            End If
            Dim timeFileName As String = expDirectory.TrimEnd("\"c) & "\" & Me.FileNameTime
            Try
                ' Read File
                readResult = Me.ReadFileTime(Of etype)(timeFileName)
            Finally
                ' Delete File
                File.Delete(timeFileName)
            End Try
            Return readResult
        End Function

        ''' <summary>
        ''' ヤマトマスタパックより解凍した時間帯判定サービスレベルマスタを読込む
        ''' </summary>
        ''' <typeparam name="etype"></typeparam>
        ''' <param name="impFile"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ReadFileTime(Of etype As Norroto.West.Core.GaldenexService.Intfs.IYPackTimeEntity)(ByVal impFile As String) As YPackReadResultEntity(Of etype)
            ' Follows the same flow as ReadFilePost, but records are 40 bytes with a different
            ' layout. HtBaseNo, SiwakeCodeTq, ServiceLevel and DeliveryTimes are all required, and
            ' both date fields get the eight-digit check and the optional slash formatting.
            Dim readResult As New YPackReadResultEntity(Of etype)()
            Dim rowNo As Long = 0

            ' Shift_JIS again; each record must measure exactly 40 bytes in this encoding.
            Using reader As New StreamReader(impFile, System.Text.Encoding.GetEncoding("shift_jis"))
                While reader.Peek <> -1
                    Dim line As String = reader.ReadLine
                    ' Get ReadCount
                    rowNo += 1
                    ' Call LineReadEvent
                    Me.RaiseLineReadEvent(rowNo)
                    ' Check Records Length
                    If Me.IsRecordLength(rowNo, line, 40, readResult) = False Then
                        Return readResult
                    End If
                    ' Check Records WideChar
                    If Me.IsRecordNarrowChar(rowNo, line, readResult) = False Then
                        Return readResult
                    End If
                    ' Get Records
                    readResult.ReadEntitys.Add(DirectCast(Activator.CreateInstance(GetType(etype)), etype))
                    ' As in the post reader, the entity is already in the list before its fields
                    ' are validated, so an error leaves it partly filled at the end.
                    With readResult.ReadEntitys.Last
                        ' 発ベースNo.(3) 先頭 1 ～ 3 バイト
                        .HtBaseNo = line.Substring(0, 3).TrimEnd()
                        ' 発ベースNo.(3) 先頭 1 ～ 3 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .HtBaseNo, "発ベース№", readResult) = False Then
                            Return readResult
                        End If
                        ' 仕分コード(宅急便)(7) 4 ～ 10 バイト
                        .SiwakeCodeTq = line.Substring(3, 7).TrimEnd()
                        ' 仕分コード(宅急便)(7) 4 ～ 10 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .SiwakeCodeTq, "仕分けコード(宅急便)", readResult) = False Then
                            Return readResult
                        End If
                        ' サービスレベル(２) 11 ～ 12 バイト
                        .ServiceLevel = line.Substring(10, 2).TrimEnd()
                        ' サービスレベル(２) 11 ～ 12 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .ServiceLevel, "サービスレベル", readResult) = False Then
                            Return readResult
                        End If
                        ' 配達可能時間帯(2) 13 ～ 14 バイト
                        .DeliveryTimes = line.Substring(12, 2).TrimEnd()
                        ' 配達可能時間帯(2) 13 ～ 14 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .DeliveryTimes, "配達可能時間帯", readResult) = False Then
                            Return readResult
                        End If
                        ' 適用開始日(8) 15 ～ 22 バイト
                        .AcceptDate = line.Substring(14, 8).TrimEnd()
                        ' 適用開始日(8) 15 ～ 22 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .AcceptDate, "適用開始日", readResult) = False Then
                            Return readResult
                        End If
                        ' 適用開始日(8) 15 ～ 22 バイト 数字チェック
                        If Me.IsItemEightNumber(rowNo, .AcceptDate, "適用開始日", readResult) = False Then
                            Return readResult
                        End If
                        If Me.IsDateFormat Then
                            ' 項目_日付項目をスラッシュ付きにフォーマットON時 | 文字列(9999/12/31)に変換
                            .AcceptDate = Utility.SharedFormat.DateYmdF(.AcceptDate)
                        End If
                        ' 区分(2) 23 ～ 24 バイト
                        .Kbn = line.Substring(22, 2).TrimEnd()
                        ' 区分(2) 23 ～ 24 バイト　※スペース設定以外起こり得ない
                        ' 空き(8) 25 ～ 32 バイト
                        .Filler = line.Substring(24, 8).TrimEnd()
                        ' 空き(8) 25 ～ 32 バイト　※空白以外起こり得ない
                        ' 作成日(8) 33 ～ 40 バイト
                        .CreateDate = line.Substring(32, 8).TrimEnd()
                        ' 作成日(8) 33 ～ 40 バイト 必須チェック
                        If Me.IsNotItemEmpty(rowNo, .CreateDate, "作成日", readResult) = False Then
                            Return readResult
                        End If
                        ' 作成日(8) 33 ～ 40 バイト 数字チェック
                        If Me.IsItemEightNumber(rowNo, .CreateDate, "作成日", readResult) = False Then
                            Return readResult
                        End If
                        If Me.IsDateFormat Then
                            ' 項目_日付項目をスラッシュ付きにフォーマットON時 | 文字列(9999/12/31)に変換
                            .CreateDate = Utility.SharedFormat.DateYmdF(.CreateDate)
                        End If
                    End With
                End While
                ' File Empty
                If Me.IsFileEmpty(rowNo, readResult) = False Then
                    ' Only a file with no lines at all fails here; any file with a bad line has
                    ' already returned on that line.
                    Return readResult
                End If
            End Using
            Return readResult
        End Function
    
#End Region

#Region "Utilチェック -"
        ''' <summary>
        ''' Check Import File Exists
        ''' </summary>
        ''' <param name="impFile"></param>
        ''' <param name="result"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsImportFile(Of etype)(ByVal impFile As String, ByVal result As YPackReadResultEntity(Of etype)) As Boolean
            ' File.Exists returns False for Nothing, an empty string or a path that cannot be
            ' reached. All of these become FileNotFound instead of an exception.
            If File.Exists(impFile) = False Then
                ' Set Result
                If impFile Is Nothing Then impFile = ""
                Dim noFoundMsg As New StringBuilder()
                noFoundMsg.Append("指定されたファイルが存在しません。").AppendLine()
                noFoundMsg.Append("指定ファイル [ " & impFile & " ]").AppendLine()
                noFoundMsg.Append("指定ファイルに誤りがないか確認してください。")
                result.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.FileNotFound
                result.ErrorMessage = noFoundMsg.ToString
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' Check ExportDirectory Exists
        ''' </summary>
        ''' <param name="expDirectory"></param>
        ''' <param name="result"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsExportDirectory(Of etype)(ByVal expDirectory As String, ByVal result As YPackReadResultEntity(Of etype)) As Boolean
            ' Directory.Exists returns False for Nothing or an empty string. An empty expDirectory
            ' given to a two-argument overload therefore fails with ExportDirNotFound instead of
            ' falling back to the temp folder.
            If Directory.Exists(expDirectory) = False Then
                ' Set Result
                Dim noFoundMsg As New StringBuilder()
                noFoundMsg.Append("解凍先フォルダが存在しません。").AppendLine()
                noFoundMsg.Append("解凍先 [ " & expDirectory & " ]").AppendLine()
                noFoundMsg.Append("解凍先の指定に誤りがないか確認してください。")
                result.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.ExportDirNotFound
                result.ErrorMessage = noFoundMsg.ToString
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' Check Archive File Include Name
        ''' </summary>
        ''' <param name="lha"></param>
        ''' <param name="fileName"></param>
        ''' <param name="result"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsArchiveIncludeName(Of etype)(ByVal lha As Norroto.West.Core.Archive.ArchiveUnlha, ByVal fileName As String, ByVal result As YPackReadResultEntity(Of etype)) As Boolean
            ' ReadFileList is called before ReadFileNames is queried, and it runs again on every
            ' UnCompress call, that is, once per ReadArchive call.
            lha.ReadFileList()
            Dim includeNames As IEnumerable(Of String) = lha.ReadFileNames.Where(Function(x) x.ToUpper = fileName.ToUpper)
            ' Only presence matters here; a name that appears more than once in the archive still
            ' passes.
            If includeNames.Any = False Then
                ' Set Result
                If fileName Is Nothing Then fileName = ""
                Dim noFoundMsg As New StringBuilder()
                noFoundMsg.Append("指定された圧縮ファイル(ヤマトマスタパック)に指定されたファイル(" & fileName & ")が存在しません。").AppendLine()
                noFoundMsg.Append("指定ファイルに誤りがないか確認してください。")
                result.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.ArchiveFileUnMatch
                result.ErrorMessage = noFoundMsg.ToString
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Check Import File Record Length
        ''' </summary>
        ''' <param name="rowNo"></param>
        ''' <param name="line"></param>
        ''' <param name="length"></param>
        ''' <param name="result"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsRecordLength(Of etype)(ByVal rowNo As Long, ByVal line As String, ByVal length As Integer, ByVal result As YPackReadResultEntity(Of etype)) As Boolean
            ' The whole line must measure exactly the given number of bytes. For example, a
            ' 49-byte post row or a 41-byte time row fails with LengthUnMatch, and so does a
            ' Nothing line.
            If (line Is Nothing) OrElse (Norroto.West.Core.Utility.SharedString.GetByteCount(line) <> length) Then
                ' Set Result
                Dim noFoundMsg As New StringBuilder()
                noFoundMsg.Append("文字長に誤りがあります。行数：" + rowNo.ToString + "。").AppendLine()
                noFoundMsg.Append("指定ファイルに誤りがないか確認してください。")
                result.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.LengthUnMatch
                result.ErrorMessage = noFoundMsg.ToString
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' Check Import File Records WideChar
        ''' </summary>
        ''' <param name="rowNo"></param>
        ''' <param name="readLine"></param>
        ''' <param name="result"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsRecordNarrowChar(Of etype)(ByVal rowNo As Long, ByVal readLine As String, ByVal result As YPackReadResultEntity(Of etype)) As Boolean
            If Norroto.West.Core.Utility.SharedCheck.IsNarrowChar(readLine) = False Then
                Dim wideCharMsg As New StringBuilder()
                wideCharMsg.Append("指定行に全角文字が含まれています。行数：" + rowNo.ToString + "。").AppendLine()
                wideCharMsg.Append("指定ファイルに誤りがないか確認してください。")
                result.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.IncludedWideChar
                result.ErrorMessage = wideCharMsg.ToString
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' Check Import File Record Item Empty 
        ''' </summary>
        ''' <param name="rowNo"></param>
        ''' <param name="itemValue"></param>
        ''' <param name="itemName"></param>
        ''' <param name="result"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsNotItemEmpty(Of etype)(ByVal rowNo As Long, ByVal itemValue As String, ByVal itemName As String, ByVal result As YPackReadResultEntity(Of etype)) As Boolean
            ' Both readers pass right-trimmed values, so a Length of 0 covers fields that are
            ' absent as well as fields made only of spaces.
            If (itemValue Is Nothing) OrElse (itemValue.Length = 0) Then
                Dim wideCharMsg As New StringBuilder()
                wideCharMsg.Append("必須項目が入力されていません。行数：" + rowNo.ToString + "、項目名：" + itemName + "。").AppendLine()
                wideCharMsg.Append("指定ファイルに誤りがないか確認してください。")
                result.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.ItemEmpty
                result.ErrorMessage = wideCharMsg.ToString
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' Check Import File Record Item '8' Number
        ''' </summary>
        ''' <param name="rowNo"></param>
        ''' <param name="itemValue"></param>
        ''' <param name="itemName"></param>
        ''' <param name="result"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsItemEightNumber(Of etype)(ByVal rowNo As Long, ByVal itemValue As String, ByVal itemName As String, ByVal result As YPackReadResultEntity(Of etype)) As Boolean
            ' The value must be exactly eight characters and accepted by SharedCheck.IsNumber; a
            ' trimmed "1234567" fails on length. In both readers the empty check runs first, so
            ' itemValue is not Nothing here.
            If (itemValue.Length <> 8) OrElse (Norroto.West.Core.Utility.SharedCheck.IsNumber(itemValue) = False) Then
                Dim wideCharMsg As New StringBuilder()
                wideCharMsg.Append("８桁の数字が指定されていません。行数：" + rowNo.ToString + "、項目名：" + itemName + "。").AppendLine()
                wideCharMsg.Append("指定ファイルに誤りがないか確認してください。")
                result.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.ItemEightNumber
                result.ErrorMessage = wideCharMsg.ToString
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' Check Import File Record Skip&Title or All Next
        ''' </summary>
        ''' <param name="readRows"></param>
        ''' <param name="result"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsFileEmpty(Of etype)(ByVal readRows As Long, ByVal result As YPackReadResultEntity(Of etype)) As Boolean
            ' readRows is the final line counter, so this fails only when the loop never ran.
            If readRows = 0 Then
                Dim emptyFileMsg As New StringBuilder()
                emptyFileMsg.Append("空のファイルが指定されています。").AppendLine()
                emptyFileMsg.Append("指定ファイルに誤りがないか確認してください。")
                result.ErrorType = Norroto.West.Core.GaldenexService.EnumType.YPackReadErrorList.ImportFileEmpty
                result.ErrorMessage = emptyFileMsg.ToString
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' 現在の読込作業ディレクトリを取得します
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetArchiveWrokDirectory() As String
            ' Nothing and "" both select the system temp folder. Any other value is returned
            ' unchanged without checking it, and a directory that does not exist is then reported
            ' by UnCompress.
            If String.IsNullOrEmpty(Me.ArchiveWrokDirectory) Then
                Return My.Computer.FileSystem.SpecialDirectories.Temp
            Else
                Return Me.ArchiveWrokDirectory
            End If
        End Function
#End Region

    End Class

End Namespace
