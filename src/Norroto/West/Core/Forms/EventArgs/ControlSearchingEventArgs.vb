Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 検索開始前のイベント引数です。独自定義のダイアログや検索データソースを受け取ります。
    ''' </summary>
    Public Class ControlSearchingEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' All four properties start as Nothing and are only stored here. A handler sets whichever
        ''' applies, and this object carries the values back to the control that raised the event.
        ''' </summary>
        Public Property UseSearchDataSource As Object
        Public Property OpenFileSearchDialog As OpenFileDialog
        Public Property SaveFileSearchDialog As SaveFileDialog
        Public Property FolderBrowserSearchDialog As FolderBrowserDialog
    End Class
End Namespace
