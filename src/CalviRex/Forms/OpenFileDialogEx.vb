' File-open dialog subclass that sets FilePathSaveDir to a fixed folder in its constructor. It
' re-declares the property only to attach designer attributes. The DefaultValue path must stay
' identical to the constructor's path; otherwise the designer treats a fresh instance's value as
' changed and serializes it.
Imports System.ComponentModel
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
'''OpenFileDialogExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class OpenFileDialogEx
    Inherits OpenFileDialogExBase

    Public Sub New()
        MyBase.New()
        MyBase.FilePathSaveDir = "\GaldenexSystem\SlipPrintSystem\UserSetting"
    End Sub

    <Browsable(True), Category("Extend - 保存設定"), _
     Description("ファイルパスの保存先フォルダのパス(ファイル名含まず)を設定します。相対パスでの設定も可能です。Ex.[ .\Sample ]と指定するとカレント直下のSampleフォルダが保存先となります。"), _
     DefaultValue("\GaldenexSystem\SlipPrintSystem\UserSetting")> _
    Public Overrides Property FilePathSaveDir() As String
        Get
            Return MyBase.FilePathSaveDir
        End Get
        Set(ByVal value As String)
            MyBase.FilePathSaveDir = value
        End Set
    End Property

End Class
End Namespace
