Namespace Norroto.West.Core.Exceptions
    ''' <summary>
    ''' フレームワークが投げる例外です。IsLogがTrueの例外はログ出力の対象です。
    ''' </summary>
    Public Class BaseException
        Inherits Exception

        ''' <summary>
        ''' Set only through the constructors; ExceptionHandler skips logging for an exception whose
        ''' value is False.
        ''' </summary>
        Public ReadOnly Property IsLog As Boolean

        Public Sub New(ByVal message As String, ByVal isLog As Boolean)
            MyBase.New(message)
            _isLog = isLog
        End Sub

        Public Sub New(ByVal ex As Exception, ByVal isLog As Boolean)
            ' Reuses the wrapped exception's message and keeps it as InnerException; a Nothing ex
            ' throws NullReferenceException when ex.Message is read.
            MyBase.New(ex.Message, ex)
            _isLog = isLog
        End Sub
    End Class
End Namespace
