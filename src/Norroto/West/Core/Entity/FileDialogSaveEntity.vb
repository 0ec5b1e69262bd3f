Namespace Norroto.West.Core.Entity
    ''' <summary>
    ''' OpenFileDialogExBase、SaveFileDialogExBaseが保存するファイルパスのエンティティです(XMLシリアライズ)。
    ''' </summary>
    Public Class FileDialogSaveEntity
        ''' <summary>
        ''' Starts as an empty string rather than Nothing, so a fresh instance needs no null check.
        ''' </summary>
        Public Property FilePath As String = ""
    End Class
End Namespace
