' File-save dialog subclass that assigns a fixed folder to FilePathSaveDir in its constructor and
' re-declares that property to attach designer attributes.
Imports System.ComponentModel
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' SaveFileDialogExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 初期フォルダを記録する必要がなければ、クラスを継承してFilePathSaveDirをオーバーライドし、
''' ReadOnlyとして公開してください。
''' 必要がなければ削除してください。
''' </summary>
Public Class SaveFileDialogEx
    Inherits SaveFileDialogExBase

    Public Sub New()
        MyBase.New()
        MyBase.FilePathSaveDir = "\GaldenexSystem\SlipPrintSystem\UserSetting"
    End Sub

    ''' <summary>
    ''' The override only forwards to the base property and exists to carry these attributes.
    ''' DefaultValue must equal the path assigned in the constructor, so that the designer sees a
    ''' fresh instance as unchanged and writes nothing for it.
    ''' </summary>
    <DefaultValue("\GaldenexSystem\SlipPrintSystem\UserSetting"), Browsable(True), Category("Extend - 保存設定"), _
    Description("ファイルパスの保存先フォルダのパス(ファイル名含まず)を設定します。相対パスでの設定も可能です。Ex.[ .\Sample ]と指定するとカレント直下のSampleフォルダが保存先となります。")> _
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
