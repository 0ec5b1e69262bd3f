Imports System.ComponentModel
Imports System.IO
Imports Norroto.West.Core.Utility
Imports Norroto.West.Core.Entity

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' ファイル選択ダイアログと表示コントロールを連携させ、選択したパスをアクセスキーごとに保存するコンポーネントの基底です。
    ''' 保存先は [ローカルアプリケーションデータ][FilePathSaveDir]\FilePath[FilePathAccessKey][連携コントロール名].xml です。
    ''' </summary>
    Public MustInherit Class FileDialogExBase
        Inherits Component

        ''' <summary>
        ''' Holds only a Label, a TextBox or Nothing because the setter rejects other types. Its
        ''' Name also becomes part of the saved file's name.
        ''' </summary>
        Private _filePathLinkControl As Control

        ''' <summary>
        ''' 使用するファイルダイアログです。
        ''' </summary>
        Protected MustOverride ReadOnly Property MyFileDialog() As FileDialog

        ''' <summary>
        ''' 選択したパスを表示するラベルまたはテキストボックスです。
        ''' </summary>
        <Category("連携"), DefaultValue(GetType(Control), "Nothing")> _
        Public Property FilePathLinkControl() As Control
            Get
                Return _filePathLinkControl
            End Get
            Set(ByVal value As Control)
                ' Any other control type is refused with a message box and the previous value is
                ' kept, so an invalid assignment never throws.
                If value Is Nothing OrElse TypeOf value Is Label OrElse TypeOf value Is TextBox Then
                    _filePathLinkControl = value
                Else
                    MessageBox.Show("このプロパティには、ラベル、テキストボックスしか設定できません。", "確認", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End Set
        End Property

        ''' <summary>
        ''' 保存ファイルを区別するキーです。
        ''' </summary>
        <Category("Extend - 保存設定"), DefaultValue("")> _
        Public Property FilePathAccessKey() As String = ""

        ''' <summary>
        ''' ローカルアプリケーションデータのフォルダからの相対パスです。
        ''' </summary>
        <Category("Extend - 保存設定"), DefaultValue("")> _
        Public Overridable Property FilePathSaveDir() As String = ""

        ''' <summary>
        ''' 連携コントロールの文字列(なければダイアログで選択したパス)を保存します。
        ''' </summary>
        Public Sub SaveFileSetting()
            ' The linked control's text takes priority over the dialog's FileName, so a path typed
            ' into a TextBox is saved even if the dialog was never shown.
            Dim entity As New FileDialogSaveEntity
            If _filePathLinkControl IsNot Nothing Then
                entity.FilePath = _filePathLinkControl.Text
            Else
                entity.FilePath = MyFileDialog.FileName
            End If
            ' Creates the folder first; Directory.CreateDirectory does nothing if it already
            ' exists, and XmlSerialize then has a directory to write into.
            Directory.CreateDirectory(MyFPathDirPath())
            SharedIO.XmlSerialize(MyFPathFullPath(), GetType(FileDialogSaveEntity), entity)
        End Sub

        ''' <summary>
        ''' 保存したパスを連携コントロールとダイアログに戻します。保存がなければ連携コントロールは空になります。
        ''' </summary>
        Public Sub ReadFileSetting()
            ' With no saved file the path stays empty, which clears both the dialog's FileName and
            ' the linked control's text.
            Dim filePath As String = ""
            If File.Exists(MyFPathFullPath()) Then
                ' The file name is built from FilePathAccessKey and the linked control's Name, so
                ' changing either one reads a different file. For example, key A with control
                ' txtIn reads FilePathAtxtIn.xml.
                filePath = CType(SharedIO.XmlDeSerialize(MyFPathFullPath(), GetType(FileDialogSaveEntity)), FileDialogSaveEntity).FilePath
            End If
            MyFileDialog.FileName = filePath
            If _filePathLinkControl IsNot Nothing Then
                _filePathLinkControl.Text = filePath
            End If
        End Sub

        ''' <summary>
        ''' ダイアログを表示します。OKの場合は選択したパスを連携コントロールに設定し、isSave=Trueなら保存します。
        ''' </summary>
        Public Function ShowDialog(ByVal isSave As Boolean) As DialogResult
            ' Seeds the dialog from the current text so it opens at the folder and file being
            ' shown; empty text leaves the dialog's previous settings in place.
            If _filePathLinkControl IsNot Nothing AndAlso _filePathLinkControl.Text.Length <> 0 Then
                ' Path.GetDirectoryName and Path.GetFileName can throw ArgumentException for
                ' invalid path characters. That case is ignored, and the dialog opens with
                ' whatever it had before.
                Try
                    Dim dir = Path.GetDirectoryName(_filePathLinkControl.Text)
                    ' InitialDirectory is set only for a folder that exists. A bare file name such
                    ' as a.csv gives an empty directory part, so the setting is left unchanged.
                    If Directory.Exists(dir) Then MyFileDialog.InitialDirectory = dir
                    MyFileDialog.FileName = Path.GetFileName(_filePathLinkControl.Text)
                Catch ex As ArgumentException
                End Try
            End If
            Dim result As DialogResult = MyFileDialog.ShowDialog()
            ' A Cancel or any other non-OK result returns at once, without touching the linked
            ' control or the saved file.
            If result <> DialogResult.OK Then Return result
            If _filePathLinkControl IsNot Nothing Then
                _filePathLinkControl.Text = MyFileDialog.FileName
            End If
            ' Saving after the text update means SaveFileSetting stores the path that was just
            ' chosen.
            If isSave Then SaveFileSetting()
            Return result
        End Function

        ''' <summary>
        ''' Disposes whatever MyFileDialog returns, so a derived class should return a dialog it
        ''' owns. The linked control is only dropped here, not disposed.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                MyFileDialog.Dispose()
                _filePathLinkControl = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Nothing is inserted between the base folder and FilePathSaveDir; the resulting path
        ''' depends on how those two strings join. With the default empty string, files go straight
        ''' into the base folder.
        ''' </summary>
        Private Function MyFPathDirPath() As String
            Return SharedApplication.GetSpFolderLocalApplicationData() & FilePathSaveDir
        End Function

        Private Function MyFPathFullPath() As String
            ' With no linked control the name part is empty. For example, key Csv with no control
            ' gives FilePathCsv.xml, which every such component with key Csv shares.
            Dim linkName As String = If(_filePathLinkControl Is Nothing, "", _filePathLinkControl.Name)
            Return MyFPathDirPath() & "\FilePath" & FilePathAccessKey & linkName & ".xml"
        End Function

    End Class
End Namespace
