Namespace Norroto.West.Core.Entity
    ''' <summary>
    ''' FolderBrowserDialogExBaseが保存するフォルダパスのエンティティです(XMLシリアライズ)。
    ''' </summary>
    Public Class FolderBrowserDialogSaveEntity
        ''' <summary>
        ''' Starts as an empty string rather than Nothing, so a fresh instance needs no null check.
        ''' </summary>
        Public Property FolderPath As String = ""
    End Class
End Namespace
