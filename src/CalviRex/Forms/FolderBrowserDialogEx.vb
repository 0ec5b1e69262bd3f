' Folder dialog subclass whose constructor assigns a fixed folder path to the base
' FolderPathSaveDir after the base constructor has run, so each new instance starts with that
' path.
Imports System.Drawing
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
'''FolderBrowserDialogExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' データ保存フォルダを変更されたくない場合、クラスを継承してFolderPathSaveDirをオーバーライドし、
''' ReadOnlyとして公開してください。
''' 必要がなければ削除してください。
''' </summary>
<ToolboxBitmap(GetType(FolderBrowserDialog))> _
Public Class FolderBrowserDialogEx
    Inherits FolderBrowserDialogExBase

    Public Sub New()
        MyBase.New()
        MyBase.FolderPathSaveDir = "\GaldenexSystem\SlipPrintSystem\UserSetting"
    End Sub

End Class
End Namespace
