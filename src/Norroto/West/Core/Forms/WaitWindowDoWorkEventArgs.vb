Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' WaitWindowDoWorkEventArgs
    ''' </summary>
    Public Class WaitWindowDoWorkEventArgs : Inherits EventArgs

    End Class
End Namespace
