' Wraps a PrintDocument as a designer component that keeps one printer setup per access key in an
' XML file and hands the drawing of each page to the PrintPageEx event. Preview, Print and the
' dialog callback PrintForDialog each record a PrintOrderSetting, then PrintInit loads and checks
' the stored setup through ReadPrintSetting and builds a new document from it. ReadPrintSetting
' falls back to TryPrintSetting, which can open ShowPrintDialog and save the result, so a missing
' or outdated file can become a user prompt in the middle of printing. Each PrintPage raises
' PrintPageEx with the print type, a page counter that restarts at BeginPrint, the justification
' flags and the requested page range.
Imports System.Drawing.Printing
Imports System.IO

Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports System.Windows.Forms
Imports System.Windows.Forms.Design


Imports Norroto.West.Core
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.EnumType
Imports Norroto.West.Core.Print
Imports Norroto.West.Core.Utility


Namespace Norroto.West.Core.Forms

    ''' <summary>
    ''' [ PrintManager ]
    ''' </summary>
    <ToolboxBitmapAttribute(GetType(System.Windows.Forms.UserControl))> _
    Public Class PrintManager : Inherits System.ComponentModel.Component
        Implements IPrintOrderDialogMngArgs

#Region " enum "
        ''' <summary>
        ''' Chooses the base folder that MyPrintSettingDirPath joins with PrintSettingSaveDir; only
        ''' Normal resolves the folder on its own, against the program folder.
        ''' </summary>
        Public Enum PrintSettingSaveDirModeList
            Normal
            ApplicationData
            LocalApplicationData
            MyProgram
        End Enum

#End Region


#Region " Property "

        <CategoryAttribute("Extend - 設定方法")> _
         <DefaultValue(GetType(PrintSettingType), "PrinterDefault")> _
         <BrowsableAttribute(True)> _
         <DescriptionAttribute("用紙サイズの設定方法を選択します。")> _
         Public Property SettingModePaperSize As PrintSettingType = PrintSettingType.PrinterDefault
        <CategoryAttribute("Extend - 設定方法")> _
         <DefaultValue(GetType(PrintSettingType), "PrinterDefault")> _
         <BrowsableAttribute(True)> _
         <DescriptionAttribute("給紙方法の設定方法を選択します。")> _
         Public Property SettingModePaperSource As PrintSettingType = PrintSettingType.PrinterDefault
        ''' <summary>
        ''' When False, ReadPrintSetting overwrites the stored orientation with
        ''' ProgramPaperOrientation on every read, so a saved orientation is only kept when this is
        ''' True.
        ''' </summary>
        <CategoryAttribute("Extend - 設定方法")> _
         <DefaultValue(False)> _
         <BrowsableAttribute(True)> _
        <DescriptionAttribute("印刷の向きの設定方法を選択します。ユーザーが変更可能とする場合はTrueを設定します")> _
         Public Property SettingModePaperOrientation As Boolean = False
        ''' <summary>
        ''' Read-only and fixed at False; ShowPrintDialog still passes it to the dialog, so the
        ''' margin setting mode can never be switched on from outside.
        ''' </summary>
        <CategoryAttribute("Extend - 設定方法")> _
         <DefaultValue(False)> _
         <BrowsableAttribute(False)> _
         <DescriptionAttribute("余白の設定方法を選択します。ユーザーが変更可能とする場合はTrueを設定します")> _
         Public ReadOnly Property SettingModePaperMargin As Boolean = False


        ''' <summary>
        ''' Only handed to PrintDialogEx in ShowPrintDialog; PrintInit takes the paper from the
        ''' stored setting, not from this property.
        ''' </summary>
        <CategoryAttribute("Extend - プログラムからの固定設定")> _
         <DefaultValue(GetType(System.Drawing.Printing.PaperKind), "A4")> _
         <BrowsableAttribute(True)> _
         <DescriptionAttribute("[ SettingModePaperSize = Program ]を指定された場合に使用される用紙サイズを設定します")> _
         Public Property ProgramPaperSize As PaperKind = PaperKind.A4

        <CategoryAttribute("Extend - プログラムからの固定設定")> _
         <DefaultValue(GetType(PaperSourceKind), "FormSource")> _
         <BrowsableAttribute(True)> _
         <DescriptionAttribute("[ SettingModePaperSize = Program ]を指定された場合に使用される給紙方法を設定します")> _
         Public Property ProgramPaperSource As PaperSourceKind = PaperSourceKind.FormSource

        <CategoryAttribute("Extend - プログラムからの固定設定")> _
         <DefaultValue(False)> _
         <BrowsableAttribute(True)> _
         <DescriptionAttribute("初期値として使用される印刷の向きを設定します。縦向きならFalseを設定します。")> _
         Public Property ProgramPaperOrientation As Boolean = False


        ''' <summary>
        ''' Required: CheckAccessKey stops every read, print and dialog while this is empty, and the
        ''' key is part of the XML file name.
        ''' </summary>
        <CategoryAttribute("Extend - 保存設定")> _
         <DefaultValue("")> _
         <BrowsableAttribute(True)> _
         <DescriptionAttribute("印刷設定の保存情報へのアクセスキーを設定します。この文字列を使用して印刷設定情報の保存、読込を行います。")> _
         Public Property PrintSettingAccessKey As String = ""


        <DefaultValue(GetType(PrintSettingSaveDirModeList), "LocalApplicationData")> _
        <BrowsableAttribute(True)> _
        <CategoryAttribute("Extend - 保存設定")> _
        <DescriptionAttribute("印刷設定保存先フォルダのモードを設定します。ここで...UserName\Local Settings\Application Dataなどを保存先として指定できます。")> _
        Overridable Property PrintSettingSaveDirMode As PrintSettingSaveDirModeList = PrintSettingSaveDirModeList.LocalApplicationData

        <DefaultValue("")> _
         <BrowsableAttribute(True)> _
         <CategoryAttribute("Extend - 保存設定")> _
         <DescriptionAttribute("印刷設定の保存先フォルダのパス(ファイル名含まず)を設定します。相対パスでの設定も可能です。Ex.[ .\Sample ]と指定するとカレント直下のSampleフォルダが保存先となります。")> _
         Overridable Property PrintSettingSaveDir As String = ""

        ''' <summary>
        ''' Joined directly with the access key, e.g. "PrintInfo" and "Sales" give
        ''' PrintInfoSales.xml.
        ''' </summary>
        <DefaultValue("PrintInfo")> _
         <BrowsableAttribute(True)> _
         <CategoryAttribute("Extend - 保存設定")> _
         <DescriptionAttribute("印刷設定の保存先ファイル名のプリフィックスを指定します。実際に保存されるファイル名は、[ PrintSettingSaveFilePf ]プロパティ + [ PrintSettingAccessKey ]プロパティ + [ .xml ]です。")> _
         Public Property PrintSettingSaveFilePf As String = "PrintInfo"


        <DefaultValue(True)> _
         <BrowsableAttribute(True)> _
         <CategoryAttribute("Extend - 動作")> _
         <DescriptionAttribute("印字開始時に自動的にメッセージを表示する場合はTrueを設定してください")> _
         Public Property IsPrintStartMsg As Boolean = True
        <DefaultValue(True)> _
         <BrowsableAttribute(True)> _
         <CategoryAttribute("Extend - 動作")> _
         <DescriptionAttribute("印字終了時に自動的にメッセージを表示する場合はTrueを設定してください")> _
         Public Property IsPrintEndMsg As Boolean = True
        <DefaultValue(True)> _
         <BrowsableAttribute(True)> _
         <CategoryAttribute("Extend - 動作")> _
         <DescriptionAttribute("印字開始時のメッセージボタンで[ はい ]を標準で選択する場合はTrueを設定してください")> _
         Public Property IsPrintStartMsgBtnYes As Boolean = True

        <DefaultValue(True)> _
         <BrowsableAttribute(True)> _
         <CategoryAttribute("Extend - 動作")> _
         <DescriptionAttribute("プレビューからの印字時に印刷オプション画面を表示する場合はTrueを設定してください")> _
         Public Overridable Property ShowPrintOrderDialog As Boolean = True


        <CategoryAttribute("Extend - その他")> _
            <DefaultValue("")> _
            <BrowsableAttribute(True)> _
            <DescriptionAttribute("印刷設定画面にサブタイトルを設定します")> _
        Public Property PrintSettingSubTitle As String = ""

        ''' <summary>
        ''' Reflects whatever _readPrintSetting holds after the last read or dialog, not necessarily
        ''' an installed printer.
        ''' </summary>
        Public ReadOnly Property PrinterName As String
            Get
                Return _readPrintSetting.MyPrinterName
            End Get
        End Property

#End Region


#Region " wrk-fields "

        ''' <summary>
        ''' Set by Preview and by the private Print before PrintInit creates a document, so it is
        ''' never Nothing when PrintPage reads the page range.
        ''' </summary>
        Private _printOrderSetting As PrintOrderSetting = Nothing
        ''' <summary>
        ''' Replaced by a new instance whenever the XML file is deserialized; ShowPrintDialog hands
        ''' this same instance to the dialog and then serializes it.
        ''' </summary>
        Private _readPrintSetting As New PrintSettingEx

        ''' <summary>
        ''' Declared WithEvents, so each new document that PrintInit assigns here is wired to the
        ''' BeginPrint and PrintPage handlers below.
        ''' </summary>
        Private WithEvents _pDocument As Printing.PrintDocument = Nothing
        Private _printType As PrintPageExEventArgs.PrintTypeList
        ''' <summary>
        ''' One-based page counter that BeginPrint resets and PrintPage advances after raising
        ''' PrintPageEx.
        ''' </summary>
        Private _printCurrentPage As Integer = 1

#End Region


#Region " wk-events "

        ''' <summary>
        ''' Raised once per PrintPage with the original arguments plus the extra options, so
        ''' subscribers draw the page on e.Graphics.
        ''' </summary>
        Public Event PrintPageEx(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs, ByVal s As PrintPageExEventArgs)
#End Region


#Region " NEW, Dispose "
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Adding itself to the container makes the container dispose this component along with its
        ''' other members.
        ''' </summary>
        Public Sub New(container As IContainer)
            MyClass.New()
            container.Add(Me)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then
                    ' Releases the current document; _readPrintSetting is dropped only after that,
                    ' so PrinterName can no longer be read once disposed.
                    If _pDocument IsNot Nothing Then _pDocument.Dispose()

                    _readPrintSetting = Nothing
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

#End Region


#Region " wrk-method "

#Region " M: Print Execute "

        ''' <summary>
        ''' Callback from PrintOrderDialog; it goes through the full private Print, so the start
        ''' message and PrintInit run again and a new document replaces the previewed one.
        ''' </summary>
        Public Function PrintForDialog(ByVal setting As PrintOrderSetting) As Boolean Implements IPrintOrderDialogMngArgs.PrintForDialog
            Return Print(PrintPageExEventArgs.PrintTypeList.PreViewPrint, setting)
        End Function

        Public Function Preview() As Boolean
            ' A default order setting is recorded first, so a print started from the preview menu
            ' without the order dialog uses its page range.
            _printOrderSetting = New PrintOrderSetting

            If PrintInit() = False Then Return False
            Me._printType = PrintPageExEventArgs.PrintTypeList.PreView

            Using mf As New PrintPreView(_pDocument)
                ' The handler is removed in Finally so the component does not stay referenced by a
                ' dialog that has been disposed.
                AddHandler mf.PrintMenuClick, AddressOf PrintMenuClick
                Try
                    mf.ShowDialog()
                Finally
                    RemoveHandler mf.PrintMenuClick, AddressOf PrintMenuClick
                End Try
            End Using

            Return True
        End Function

        Public Function Print() As Boolean
            ' One copy, collated, and pages 0 to 0, which the overload below turns into AllPage.
            Return Print(PrintPageExEventArgs.PrintTypeList.Print, 1, True, 0, 0)
        End Function

        ''' <summary>
        ''' <para>印刷します</para>
        ''' </summary>
        ''' <param name="ptype">[ 0 - 印刷プレビュー ], [ 1 - PDF作成(未) ], [ 2 - プリンタ印刷 ]</param>
        ''' <param name="nCopies">設定部数</param>
        ''' <param name="collated">丁合するか？</param>
        ''' <param name="startPageN">開始ページ番号</param>
        ''' <param name="endPageN">終了ページ番号</param>
        Public Function Print(ByVal ptype As PrintPageExEventArgs.PrintTypeList, ByVal nCopies As Integer, ByVal collated As Boolean, _
                              ByVal startPageN As Integer, ByVal endPageN As Integer) As Boolean
            Dim setting As New PrintOrderSetting
            With setting
                .NCopies = nCopies
                .isCollated = collated
                .OrderPageStart = startPageN
                .OrderPageEnd = endPageN
                ' Only the pair 0 and 0 means every page; e.g. 0 and 5 or 1 and 3 both become
                ' OrderPage with those bounds stored as given.
                If startPageN = 0 And endPageN = 0 Then
                    .PrintPageRange = PrintOrderSetting.PrintPageRangeList.AllPage
                Else
                    .PrintPageRange = PrintOrderSetting.PrintPageRangeList.OrderPage
                End If
            End With

            Return Print(ptype, setting)

        End Function

        ''' <summary>
        ''' <para>印刷します</para>
        ''' </summary>
        Private Function Print(ByVal ptype As PrintPageExEventArgs.PrintTypeList, setting As PrintOrderSetting) As Boolean
            Me._printOrderSetting = setting

            If IsPrintStartMsg Then
                Dim r As DialogResult
                ' The second argument is the inverse of IsPrintStartMsgBtnYes; any answer other
                ' than No goes on to print.
                r = MessageBoxExBase.ShowQues(MsgEnumQuestion.Print, Not IsPrintStartMsgBtnYes)
                If r = Windows.Forms.DialogResult.No Then Return False
            End If

            If PrintInit() = False Then Return False
            Me._printType = ptype

            Try
                ' Goes through the string form, so a copy count above 32767 throws
                ' OverflowException before anything is sent to the printer.
                Me._pDocument.PrinterSettings.Copies = Short.Parse(setting.NCopies.ToString)
                Me._pDocument.PrinterSettings.Collate = setting.isCollated
                ' StandardPrintController suppresses the default page-progress dialog that a
                ' PrintDocument would otherwise show.
                Me._pDocument.PrintController = New StandardPrintController()
                Me._pDocument.Print()
            Finally
                ' Runs even when printing throws, restoring a single collated copy on the document
                ' for the next run.
                Me._pDocument.PrinterSettings.Copies = CShort(1)
                Me._pDocument.PrinterSettings.Collate = True
            End Try

            If IsPrintEndMsg Then
                MessageBoxExBase.ShowInformation(MsgEnumInformation.PrintComp)
            End If

            Return True
        End Function

        ''' <summary>
        ''' For プレビュー印字
        ''' </summary>
        Private Sub PrintMenuClick(ByVal sender As Object, ByVal e As PrintMenuClickEventArgs)
            Me._printType = PrintPageExEventArgs.PrintTypeList.PreViewPrint
            Dim r As DialogResult

            ' The direct path reuses the preview's document and order setting, asks with the
            ' second argument fixed to True, and shows no end message.
            If ShowPrintOrderDialog = False Then
                r = MessageBoxExBase.ShowQues(MsgEnumQuestion.Print, True)
                If r = Windows.Forms.DialogResult.No Then Exit Sub
                Me._pDocument.PrintController = New StandardPrintController()
                Me._pDocument.Print()
            Else
                ' The dialog receives this component as its IPrintOrderDialogMngArgs and calls
                ' PrintForDialog to do the printing.
                Using dlg As New PrintOrderDialog(Me, e.NowPage, e.TotalPage)
                    dlg.ShowDialog()
                End Using

            End If
        End Sub
        ''' <summary>
        ''' <para>印刷設定画面を表示します</para>
        ''' </summary>
        Public Function ShowPrintDialog() As Boolean

            ' Also reached from TryPrintSetting while ReadPrintSetting is running; it reads with
            ' isReSetting False, so the nested read cannot open this dialog a second time.
            If CheckAccessKey() = False Then Return False

            ' The result is ignored: even when the file is missing or invalid the dialog opens
            ' with whatever _readPrintSetting holds.
            Call ReadPrintSetting(False, False)

            Using dlg As New PrintDialogEx(Me._readPrintSetting)
                dlg.SettingModePaperSize = Me.SettingModePaperSize
                dlg.SettingModePaperSource = Me.SettingModePaperSource
                dlg.SettingModePaperOrientation = Me.SettingModePaperOrientation
                dlg.SettingModePaperMargin = Me.SettingModePaperMargin
                dlg.ProgramPaperSize = ProgramPaperSize
                dlg.ProgramPaperSource = ProgramPaperSource
                dlg.ProgramPaperOrientation = ProgramPaperOrientation
                If Me._printSettingSubTitle.Length > 0 Then
                    dlg.Text &= "（" & Me._printSettingSubTitle & "）"
                End If

                ' Cancelling returns before saving, so the file on disk keeps its previous
                ' contents.
                If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False
            End Using

            MyPrintSettingSerialize()

            Return True
        End Function

        ''' <summary>
        ''' 印刷セットアップ
        ''' </summary>
        Private Function PrintInit() As Boolean
            ' The read may prompt the user to choose a printer; only a setting that ends up valid
            ' reaches the document setup.
            If CheckAccessKey() = False Then Return False
            If ReadPrintSetting(True, True) = False Then Return False

            ' A new document is built on every call, so paper and orientation always come from the
            ' setting just read.
            _pDocument = New Printing.PrintDocument
            With Me._pDocument
                .PrinterSettings.PrinterName = Me._readPrintSetting.MyPrinterName
                ' The printer's paper size is applied only when exactly one entry has the stored
                ' name and RawKind, as ExistsPrintInfo matches it (Mono gives most papers RawKind 0).
                ' With zero or several matches the printer default stays.
                Dim ps As IEnumerable(Of PaperSize) = From x As PaperSize In .PrinterSettings.PaperSizes Where x.PaperName = Me._readPrintSetting.MyPaperSizeName AndAlso x.RawKind = Me._readPrintSetting.MyPaperSize
                If ps.Count = 1 Then .DefaultPageSettings.PaperSize = ps.First
                ' Paper source is matched by RawKind alone, unlike paper size, and it is only
                ' applied when exactly one source matches.
                Dim pso As IEnumerable(Of PaperSource) = From x As PaperSource In .PrinterSettings.PaperSources Where x.RawKind = Me._readPrintSetting.MyPaperSource
                If pso.Count = 1 Then .DefaultPageSettings.PaperSource = pso.First
                .DefaultPageSettings.Landscape = Me._readPrintSetting.MyPaperOrientation
            End With


            Return True
        End Function


        Private Sub _pDocument_BeginPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs) Handles _pDocument.BeginPrint
            ' Resetting here means every print run, including each preview render, numbers its
            ' pages from 1.
            Me._printCurrentPage = 1
        End Sub

        Private Sub _pDocument_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles _pDocument.PrintPage
            Dim opt As New PrintPageExEventArgs
            With opt
                .PrintType = Me._printType
                .CurrentPage = Me._printCurrentPage
                .JustifyLeftRight = Me._readPrintSetting.JustifyLeftRight
                .JustifyTopBottom = Me._readPrintSetting.JustifyTopBottom
                ' The page range is passed on unchanged; this handler does not skip pages outside
                ' it.
                .PrintPageRange = _printOrderSetting.PrintPageRange
                .OrderPageStart = _printOrderSetting.OrderPageStart
                .OrderPageEnd = _printOrderSetting.OrderPageEnd
            End With

            RaiseEvent PrintPageEx(sender, e, opt)

            Me._printCurrentPage += 1
        End Sub


        Private Function MyPrintSettingDirPath() As String
            Dim rtn As String = ""
            ' This changes the working directory for the whole process on each call. Relative
            ' folders then resolve against the program folder, e.g. Normal with ".\Sample" gives
            ' StartupPath\Sample, and Normal with "" gives StartupPath.
            Environment.CurrentDirectory = Application.StartupPath
            Select Case Me._printSettingSaveDirMode
                Case PrintSettingSaveDirModeList.Normal
                    ' An empty folder in Normal mode gives the program folder itself.
                    If Me.PrintSettingSaveDir = "" Then Return Environment.CurrentDirectory
                    Return Path.GetFullPath(Me.PrintSettingSaveDir)
                Case PrintSettingSaveDirModeList.ApplicationData
                    rtn = SharedApplication.GetSpFolderApplicationData()
                Case PrintSettingSaveDirModeList.LocalApplicationData
                    rtn = SharedApplication.GetSpFolderLocalApplicationData()
                Case PrintSettingSaveDirModeList.MyProgram
                    rtn = Application.StartupPath
            End Select
            ' For the other modes the folder is appended to the base, e.g. LocalApplicationData
            ' with "Sample" gives that special folder followed by \Sample.
            Return Path.GetFullPath(rtn & "\" & Me.PrintSettingSaveDir)
        End Function
        Private Function MyPrintSettingFullPath() As String
            Return MyPrintSettingDirPath() & "\" & MyPrintSettingFileName()
        End Function

        Private Function MyPrintSettingFileName() As String

            Return PrintSettingSaveFilePf & PrintSettingAccessKey & ".xml"
        End Function

        Private Function ExistsPrintSettingSaveDir() As Boolean
            ' Both the check and the message call MyPrintSettingDirPath again, each time resetting
            ' the working directory first.
            If MyPrintSettingDirPath <> "" AndAlso Directory.Exists(MyPrintSettingDirPath) = False Then
                Dim sb As New Text.StringBuilder
                sb.Append("プリンタ情報の設定保存先が見つかりません。").Append(vbNewLine)
                sb.Append("保存先のパスが正しいか確認してください。").Append(vbNewLine)
                sb.Append(vbNewLine)
                sb.Append("保存先のパス：").Append(MyPrintSettingDirPath)
                ' The folder is not created; serialize and deserialize both stop here until it
                ' exists.
                MessageBox.Show(sb.ToString, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Return True
        End Function


        Private Function ReadPrintSetting(ByVal isReSetting As Boolean, ByVal isMsg As Boolean) As Boolean
            ' Cleared on the current instance; if deserialization succeeds that instance is
            ' replaced by the one read from the file.
            _readPrintSetting.IsReadComplete = False

            ' A missing file and a file that fails to deserialize are handled alike, through
            ' TryPrintSetting.
            If File.Exists(MyPrintSettingFullPath) AndAlso MyPrintSettingDeSerialize() = True Then
            Else
                If TryPrintSetting(isReSetting, isMsg) = False Then Return False
            End If

            ' The query result is indexed below; on a query, VB maps the index to
            ' ElementAtOrDefault, so no installed match gives Nothing and leads to
            ' TryPrintSetting.
            Dim ps As IEnumerable(Of Object) = From p As Object In PrinterSettings.InstalledPrinters Where p.ToString = _readPrintSetting.MyPrinterName
            If ps IsNot Nothing AndAlso ps(0) IsNot Nothing AndAlso ps(0).ToString = _readPrintSetting.MyPrinterName Then
            Else
                If TryPrintSetting(isReSetting, isMsg) = False Then Return False
            End If
            With _readPrintSetting
                Using pd As New PrintDocument
                    pd.PrinterSettings.PrinterName = .MyPrinterName
                    ' In PrinterDefault mode the stored RawKind is overwritten on every read with
                    ' the printer's current default. The saved value is never used in that mode.
                    ' The paper's RawKind is its entry's in the printer's paper list (Mono gives the
                    ' default paper another one).
                    If SettingModePaperSize = PrintSettingType.PrinterDefault Then
                        .MyPaperSize = (From x As PaperSize In pd.PrinterSettings.PaperSizes Where x.PaperName = pd.DefaultPageSettings.PaperSize.PaperName Select x.RawKind).DefaultIfEmpty(pd.DefaultPageSettings.PaperSize.RawKind).First()
                    End If
                    If SettingModePaperSource = PrintSettingType.PrinterDefault Then
                        .MyPaperSource = pd.DefaultPageSettings.PaperSource.RawKind
                    End If
                End Using
            End With
            ' This runs before ExistsPrintInfo, so an orientation forced from
            ' ProgramPaperOrientation never causes validation to fail.
            If SettingModePaperOrientation = False Then _readPrintSetting.MyPaperOrientation = ProgramPaperOrientation

            ' The final check runs after the defaults were copied in, so in PrinterDefault mode it
            ' only fails on printer or source name mismatches, not on a stored size.
            If ExistsPrintInfo() = False Then
                If TryPrintSetting(isReSetting, isMsg) = False Then Return False
            End If

            Return True
        End Function

        Private Function TryPrintSetting(ByVal isReSetting As Boolean, ByVal isMsg As Boolean) As Boolean
            Dim sb As Text.StringBuilder
            ' Without isReSetting a failed read only reports (when isMsg is set) and fails;
            ' ShowPrintDialog uses this quiet path.
            If isReSetting = False Then
                If isMsg Then
                    sb = New Text.StringBuilder
                    sb.Append("印刷設定情報の読み取りに失敗しました。").Append(vbNewLine)
                    sb.Append(vbNewLine)
                    sb.Append("[ 原因 ]").Append(vbNewLine)
                    sb.Append("・初回設定のため、読み込みファイルが存在しない").Append(vbNewLine)
                    sb.Append("・前回の読み込みファイルが存在しない又は破損している").Append(vbNewLine)
                    sb.Append("・前回の設定情報とプリンタなどの設定情報が異なっている(指定プリンタが削除されたなど)").Append(vbNewLine)
                    sb.Append(vbNewLine)
                    sb.Append("保存パス：").Append(MyPrintSettingFullPath)
                    MessageBox.Show(sb.ToString, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            End If

            sb = New Text.StringBuilder
            sb.Append("設定ファイルの読み込みに失敗しました。").Append(vbNewLine)
            sb.Append(vbNewLine)
            sb.Append("[ 原因 ]").Append(vbNewLine)
            sb.Append("・初回設定のため、読み込みファイルが存在しない").Append(vbNewLine)
            sb.Append("・前回の読み込みファイルが存在しない又は破損している").Append(vbNewLine)
            sb.Append("・前回の設定情報とプリンタなどの設定情報が異なっている(指定プリンタが削除されたなど)").Append(vbNewLine)
            sb.Append(vbNewLine)
            sb.Append("新しく設定を読み込むため、使用するプリンタ情報を設定してください。")
            MessageBox.Show(sb.ToString, "プリンタ設定", MessageBoxButtons.OK, MessageBoxIcon.Information)

            _readPrintSetting.IsReadComplete = False
            ' On OK the dialog has already saved the setting, and ReadPrintSetting continues with
            ' the current instance instead of reading again.
            If ShowPrintDialog() = False Then
                sb = New Text.StringBuilder
                sb.Append("使用するプリンタが設定されていないため処理を中断します。")
                MessageBox.Show(sb.ToString, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Return True

        End Function

        Private Function CheckAccessKey() As Boolean
            ' VB string equality treats Nothing as equal to "", so an unset key is rejected here
            ' as well.
            If PrintSettingAccessKey = "" Then
                Dim sb As New Text.StringBuilder
                sb.Append("印刷設定へのアクセスキー[ PrintSettingAccessKeyプロパティ ]が設定されていません。").Append(vbNewLine)
                sb.Append("アクセスキーに値を設定してください。")
                MessageBox.Show(sb.ToString, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Return True
        End Function


        ''' <summary>
        ''' All three checks must pass: the printer is installed, a paper size matches both name and
        ''' RawKind, and a paper source matches both name and RawKind.
        ''' </summary>
        Private Function ExistsPrintInfo() As Boolean
            Dim isExists As Boolean = False
            For Each p As String In PrinterSettings.InstalledPrinters
                If Me._readPrintSetting.MyPrinterName = p Then
                    isExists = True : Exit For
                End If
            Next
            If isExists = False Then Return False

            isExists = False
            Using pd As New PrintDocument()
                pd.PrinterSettings.PrinterName = Me._readPrintSetting.MyPrinterName
                For Each p As PaperSize In pd.PrinterSettings.PaperSizes
                    If Me._readPrintSetting.MyPaperSizeName = p.PaperName AndAlso _
                       Me._readPrintSetting.MyPaperSize = p.RawKind _
                        Then
                        isExists = True : Exit For
                    End If
                Next
            End Using
            If isExists = False Then Return False

            isExists = False
            Using pd As New PrintDocument()
                pd.PrinterSettings.PrinterName = Me._readPrintSetting.MyPrinterName
                For Each p As PaperSource In pd.PrinterSettings.PaperSources
                    If Me._readPrintSetting.MyPaperSourceName = p.SourceName AndAlso _
                       Me._readPrintSetting.MyPaperSource = p.RawKind _
                        Then
                        isExists = True : Exit For
                    End If
                Next
            End Using
            If isExists = False Then Return False

            Return True
        End Function

#Region " M: Read(DeSerialize) / Write(Serialize) "

        Private Function MyPrintSettingSerialize() As Boolean
            If ExistsPrintSettingSaveDir() = False Then Return False

            ' Writes the whole current instance, including anything ShowPrintDialog changed, to
            ' the access-key file.
            SharedIO.XmlSerialize(MyPrintSettingFullPath, GetType(PrintSettingEx), _readPrintSetting)
            Return True
        End Function
        Private Function MyPrintSettingDeSerialize() As Boolean
            If ExistsPrintSettingSaveDir() = False Then Return False
            Try
                ' Any exception while reading turns into False, which ReadPrintSetting treats the
                ' same as a missing file.
                _readPrintSetting = CType(SharedIO.XmlDeSerialize(MyPrintSettingFullPath, GetType(PrintSettingEx)), PrintSettingEx)
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

#End Region


#End Region

#End Region
    End Class

End Namespace
