Imports Norroto.West.Core.EnumType
Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フォームのクリア開始時のイベント引数です。
    ''' </summary>
    Public Class MyControlClearingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        ''' <summary>
        ''' Carries the same mode and control pair as MyControlClearedEventArgs. The Cancel flag
        ''' comes from CancelEventArgs, starts False, and can be read back by the raiser after
        ''' handlers run.
        ''' </summary>
        Public ReadOnly Property ClearMode As ControlClearMode
        Public ReadOnly Property ClearControl As Control

        Public Sub New(ByVal clearMode As ControlClearMode, ByVal clearControl As Control)
            _clearMode = clearMode
            _clearControl = clearControl
        End Sub
    End Class
End Namespace
