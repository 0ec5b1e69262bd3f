Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 選択したパスを保存するファイルを開くダイアログのコンポーネントです。
    ''' </summary>
    Public Class OpenFileDialogExBase
        Inherits FileDialogExBase

        ''' <summary>
        ''' Created together with the component and returned by MyFileDialog, so the base class
        ''' shows, reads and disposes this same instance.
        ''' </summary>
        Private ReadOnly _myOpenFileDialog As New OpenFileDialog

        Public Sub New()
        End Sub

        Protected Overrides ReadOnly Property MyFileDialog() As FileDialog
            Get
                Return _myOpenFileDialog
            End Get
        End Property
    End Class
End Namespace
