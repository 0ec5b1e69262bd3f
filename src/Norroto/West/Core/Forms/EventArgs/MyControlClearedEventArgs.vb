Imports Norroto.West.Core.EnumType
Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フォームのクリア後のイベント引数です。
    ''' </summary>
    Public Class MyControlClearedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' ClearMode and ClearControl have no setters; the constructor writes their backing fields,
        ''' so handlers see exactly the mode and control the raiser passed.
        ''' </summary>
        Public ReadOnly Property ClearMode As ControlClearMode
        Public ReadOnly Property ClearControl As Control

        Public Sub New(ByVal clearMode As ControlClearMode, ByVal clearControl As Control)
            _clearMode = clearMode
            _clearControl = clearControl
        End Sub
    End Class
End Namespace
