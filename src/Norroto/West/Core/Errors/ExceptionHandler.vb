Imports System.IO
Imports System.Text
Imports System.Threading

Namespace Norroto.West.Core.Errors
    ''' <summary>
    ''' 捕捉されなかった例外の処理(ログ出力とメッセージ表示)を行うクラスです。
    ''' SharedInformationBase.MyExHandlerに設定するとアプリケーションの例外イベントに接続されます。
    ''' </summary>
    Public Class ExceptionHandler

        ''' <summary>
        ''' 例外をログファイルに出力する場合はTrueです。
        ''' </summary>
        Public Property IsExportLog() As Boolean

        ''' <summary>
        ''' ログファイルのパスです。
        ''' </summary>
        Public Property LogFilePath() As String = ""

        ''' <summary>
        ''' UIスレッドの例外を処理します(Application.ThreadException)。
        ''' </summary>
        Public Sub OnThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
            ' UI-thread exceptions are reported in a message box, since isConsole is False here.
            CatchError(e.Exception, False)
        End Sub

        ''' <summary>
        ''' それ以外のスレッドの例外を処理します(AppDomain.UnhandledException)。
        ''' </summary>
        Public Sub OnUnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            ' isConsole True sends the message to standard error instead of a dialog.
            CatchError(TryCast(e.ExceptionObject, Exception), True)
        End Sub

        ''' <summary>
        ''' 例外がキャッチされた時にコールされます。ログを出力し、利用者に通知します。
        ''' </summary>
        Protected Overridable Sub CatchError(ByVal ex As Exception, ByVal isConsole As Boolean)
            ' A payload that is not an Exception arrives as Nothing and is dropped here, with no
            ' log entry and no notice.
            If ex Is Nothing Then Return
            ' A framework exception is logged only when its IsLog is True.
            If IsExportLog AndAlso LogFilePath.Length > 0 AndAlso Not (TypeOf ex Is Exceptions.BaseException AndAlso Not CType(ex, Exceptions.BaseException).IsLog) Then
                ' An exception of any other type is logged whenever logging is on and a path is
                ' set. Each entry is the local time as yyyy/MM/dd HH:mm:ss in brackets, a space,
                ' then ex.ToString() with its stack trace.
                Dim sb As New StringBuilder
                sb.Append("[").Append(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")).Append("] ")
                sb.AppendLine(ex.ToString())
                ' AppendAllText creates the file if it is absent and appends otherwise, and an I/O
                ' error here propagates before the message is shown.
                File.AppendAllText(LogFilePath, sb.ToString(), Encoding.UTF8)
            End If
            ' Users see only ex.Message after the fixed heading and a blank line; the full detail
            ' goes only to the log.
            Dim msg As String = "予期しないエラーが発生しました。" & vbCrLf & vbCrLf & ex.Message
            If isConsole Then
                Console.Error.WriteLine(msg)
            Else
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

    End Class
End Namespace
