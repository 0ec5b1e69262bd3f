' Subclasses the library's exception handler to give the project its own override point.
' CatchError passes the exception and the console flag to the base implementation unchanged.
Imports System

Namespace CalviRex.Errors
''' <summary>
''' 例外がキャッチされた際のエラー処理(ロギング処理等)を司るクラスです。
''' </summary>
Public Class ExceptionHandlerEx
    Inherits Norroto.West.Core.Errors.ExceptionHandler

    ''' <summary>
    ''' 例外がキャッチされた時にコールされます。
    ''' このプロジェクトに合わせてオーバーライドしてください。
    ''' </summary>
    Protected Overrides Sub CatchError(ByVal ex As System.Exception, ByVal isConsole As Boolean)
        MyBase.CatchError(ex, isConsole)
    End Sub

End Class
End Namespace
