Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' アプリケーションの特殊フォルダを取得する共通処理です。
    ''' </summary>
    Public Class SharedApplication

        ''' <summary>
        ''' ローミングするアプリケーションデータのフォルダです(末尾に区切り文字なし)。
        ''' </summary>
        Public Shared Function GetSpFolderApplicationData() As String
            ' Environment.GetFolderPath returns the folder without a trailing separator, so
            ' callers append paths starting with "\".
            Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        End Function

        ''' <summary>
        ''' ローカルのアプリケーションデータのフォルダです(末尾に区切り文字なし)。
        ''' </summary>
        Public Shared Function GetSpFolderLocalApplicationData() As String
            ' SharedInformationBase.GetAppDataRoot uses this as the default root for user
            ' settings.
            Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        End Function

    End Class
End Namespace
