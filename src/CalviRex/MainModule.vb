Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms
Imports CalviRex.MyApplication
Imports CalviRex.Errors

Namespace CalviRex

''' <summary>
''' The.Netは起動時に以下のメソッドをコールします。
''' </summary>
Module MainModule

    ''' <summary>
    ''' メインメソッド
    ''' </summary>
    <STAThread()> _
    Public Sub Main()

        '二重起動チェック
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 OrElse CountOtherMonoCopies() > 0 Then
            ' Another process with the same name, or under Mono a Mono runtime running this program
            ' file, is already running, so any executable with this name counts.
            MessageBoxExBase.ShowWarning("既にシステムが起動しています。")
            ' End stops the process at once, before any folders are created or a window opens.
            Application.Exit()
            End
        End If

        Dim args As String() = Environment.GetCommandLineArgs()

        '必要なディレクトリを生成
        FirstAppSetup()

        '初期化処理
        Dim sharedInfo As New SharedInformation

        '例外ハンドラセット
        sharedInfo.MyExHandler = New ExceptionHandlerEx
        ' The handler is configured before the main window exists, so its settings are in place
        ' for the whole run.
        sharedInfo.MyExHandler.IsExportLog = True
        sharedInfo.MyExHandler.LogFilePath = sharedInfo.GetAppDataRoot() & "\NorrotoSystemError.log"

        '起動準備が整ったらアプリケーションを起動
        Application.EnableVisualStyles()

        ' Using disposes the main form once Application.Run returns.
        Using frm As New Bond999
            ' Assigned before Run so the form's Load handlers already see it.
            frm.SharedInfo = sharedInfo
            Application.Run(frm)
        End Using

    End Sub

    ''' <summary>
    ''' Under Mono every other Mono program is named "mono-sgen", so the name check above finds only
    ''' this process there. Other copies are Mono processes with this program's file on their command
    ''' line; a launcher or shell that names the file is not one.
    ''' </summary>
    Private Function CountOtherMonoCopies() As Integer
        Dim exe As String = Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location)
        Dim selfId As Integer = Process.GetCurrentProcess.Id
        Dim count As Integer = 0
        For Each p As Process In Process.GetProcesses()
            Try
                If p.Id <> selfId AndAlso p.ProcessName.StartsWith("mono") AndAlso File.Exists("/proc/" & p.Id & "/cmdline") AndAlso _
                    File.ReadAllText("/proc/" & p.Id & "/cmdline").Split(ChrW(0)).Any(Function(a) Path.GetFileName(a) = exe) Then
                    count += 1
                End If
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InvalidOperationException
                ' The process ended meanwhile.
            End Try
        Next
        Return count
    End Function

    ''' <summary>
    ''' 必要なディレクトリを生成します。
    ''' </summary>
    Private Sub FirstAppSetup()

        ' A separate instance used only to read folder paths. It shares no state with the one
        ' built in Main.
        Dim sn As New SharedInformation

        If Not Directory.Exists(sn.GetUserSettingPath()) Then
            ' CreateDirectory also creates any missing parent folders.
            Directory.CreateDirectory(sn.GetUserSettingPath())
        End If
        If Not Directory.Exists(sn.GetMasterPackWorkDirPath()) Then
            Directory.CreateDirectory(sn.GetMasterPackWorkDirPath())
        End If

    End Sub

End Module
End Namespace
