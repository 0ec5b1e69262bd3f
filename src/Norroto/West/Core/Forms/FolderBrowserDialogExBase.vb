' Wraps a FolderBrowserDialog as a designer component. An optional Label or TextBox can mirror the
' chosen folder path, and that path can be saved to and read back from an XML file. ShowDialog
' seeds the dialog from the linked control, writes the selection back on OK, and can save it at
' once. The save file's folder depends on FolderPathSaveDirMode and FolderPathSaveDir. Its name
' joins the prefix, the access key and the linked control's name. Save and read both check that
' folder first and stop with an error box if it is missing.
Option Strict On
Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports System.Text
Imports System.IO
Imports Norroto.West.Core.Utility
Imports Norroto.West.Core.Entity

Namespace Norroto.West.Core.Forms
<ToolboxBitmap(GetType(FolderBrowserDialog))> _
Public Class FolderBrowserDialogExBase
    Inherits Component

#Region "フォルダパス保存先のディレクトリモードテキストです。"

    Public Enum FolderPathSaveDirModeList
        ''' <summary>
        ''' ユーザが指定した相対フォルダ(文字列)に保存をします。./hoge
        ''' </summary>
        ''' <remarks>未指定の場合は保存をしません。</remarks>
        Normal = 0
        ''' <summary>
        ''' %UserProfile%\Application Dataフォルダに保存をします。(UserName/Application Data/hoge)
        ''' </summary>
        ApplicationData
        ''' <summary>
        ''' %UserProfile%\Local Settings\Application Dataフォルダに保存をします。(UserName/Local Settings/Application Data/hoge)
        ''' </summary>
        LocalApplicationData
        ''' <summary>
        ''' 本体プログラム\\Folder.xmlなどに保存をします。
        ''' </summary>
        MyProgram
    End Enum

#End Region


#Region "コンストラクタ"

    Public Sub New(ByVal container As IContainer)
        ' MyClass.New runs this class's own parameterless constructor. Adding the instance to the
        ' container lets the container dispose it together with the form.
        MyClass.New()

        container.Add(Me)
    End Sub

    Public Sub New()
        '呼び出しでは、"コンポーネントデザイナで必要です。"
        '同じコードに従う必要があります。
    End Sub


#End Region


#Region "非公開メンバ"

    '使用するFolderBrowserDialogコントロール
    Private _myFolderBrowserDialog As New FolderBrowserDialog

    '連携するフォルダパスの表示、入力コントロール
    Private _folderPathLinkControl As Control

    ''' <summary>
    ''' The access key and the prefix below both become part of the save file name, which keeps
    ''' several dialogs on one form apart.
    ''' </summary>
    Private _folderPathAccessKey As String = ""
    Private _folderPathSaveDirMode As FolderPathSaveDirModeList = FolderPathSaveDirModeList.LocalApplicationData
    Private _folderPathSaveDir As String = ""
    Private _folderPathSaveFilePf As String = "FPath"

#End Region


#Region "コンポーネントの破棄"

    ''' <summary>
    ''' Only the owned dialog is disposed. The linked control belongs to the form, so its reference
    ''' is just dropped.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If _myFolderBrowserDialog IsNot Nothing Then
                    _myFolderBrowserDialog.Dispose()
                End If

                _folderPathLinkControl = Nothing
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region


#Region "公開プロパティ"

    <Description("使用するFolderBrowserDialogコントロールです。"), _
        Category("連携"), Browsable(True), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property MyFolderBrowserDialog() As FolderBrowserDialog
        Get
            Return _myFolderBrowserDialog
        End Get
    End Property

    <Browsable(True), Description("フォルダパスの表示、入力に指定されているコントロールを設定します。現在は、TextBox、Labelのみ選択可能です。"), _
        Category("連携"), _
        DefaultValue(GetType(System.Windows.Forms.Control), "Nothing")> _
    Public Property FolderPathLinkControl() As Control
        Get
            Return _folderPathLinkControl
        End Get
        Set(ByVal value As Control)
            ' Any other control type is rejected with a message box, and the previous value stays
            ' in place.
            If value Is Nothing Then
                _folderPathLinkControl = Nothing
            ElseIf TypeOf value Is Label OrElse TypeOf value Is TextBox Then
                _folderPathLinkControl = value
            Else
                MessageBox.Show("このプロパティには、ラベル、テキストボックスしか設定できません。", "確認", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
        End Set
    End Property

    <Browsable(True), Description("フォルダパスの保存情報へのアクセスキーを設定します。この文字列を使用してフォルダパス情報の保存、読込を行います。"), _
        Category("Extend - 保存設定"), _
        DefaultValue("")> _
    Public Property FolderPathAccessKey() As String
        Get
            Return _folderPathAccessKey
        End Get
        Set(ByVal value As String)
            _folderPathAccessKey = value
        End Set
    End Property

    <Browsable(True), Description("フォルダパス保存先フォルダのモードを設定します。ここで...UserName\Local Settings\Application Dataなどを保存先として指定できます。"), _
        Category("Extend - 保存設定"), _
        DefaultValue(GetType(FolderPathSaveDirModeList), "LocalApplicationData")> _
    Public Overridable Property FolderPathSaveDirMode() As FolderPathSaveDirModeList
        Get
            Return _folderPathSaveDirMode
        End Get
        Set(ByVal value As FolderPathSaveDirModeList)
            _folderPathSaveDirMode = value
        End Set
    End Property

    <Browsable(True), Description("フォルダパスの保存先フォルダのパス(ファイル名含まず)を設定します。相対パスでの設定も可能です。Ex.[ .\Sample ]と指定するとカレント直下のSampleフォルダが保存先となります。"), _
        Category("Extend - 保存設定"), _
        DefaultValue("")> _
    Public Overridable Property FolderPathSaveDir() As String
        Get
            Return _folderPathSaveDir
        End Get
        Set(ByVal value As String)
            _folderPathSaveDir = value
        End Set
    End Property

    <Browsable(True), Description("フォルダパスの保存先ファイル名のプリフィックスを指定します。実際に保存されるファイル名は、[ FilePathSaveFilePf ]プロパティ + [ FilePathAccessKey ]プロパティ + [ FilePathLinkControl.Name ]プロパティ + [ .xml ]です。"), _
        DefaultValue("FPath"), Category("Extend - 保存設定")> _
    Public Property FolderPathSaveFilePf() As String
        Get
            Return _folderPathSaveFilePf
        End Get
        Set(ByVal value As String)
            _folderPathSaveFilePf = value
        End Set
    End Property

#End Region


#Region "公開メソッド"

    ''' <summary>
    ''' フォルダパスを保存します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveFolderSetting()
        ' The check shows its own error box, so a missing folder just ends the save.
        If ExistsFolderSettingSaveDir() = False Then
            Return
        End If

        Dim entity As New FolderBrowserDialogSaveEntity

        '同期設定がされている場合には、同期にて保存します。
        If _folderPathLinkControl IsNot Nothing Then
            ' With a linked control, its text is saved instead of SelectedPath, so a path typed
            ' into a TextBox is the one stored.
            entity.FolderPath = _folderPathLinkControl.Text
        Else
            entity.FolderPath = MyFolderBrowserDialog.SelectedPath
        End If

        '保存をします。
        SharedIO.XmlSerialize(MyFPathFullPath, GetType(FolderBrowserDialogSaveEntity), entity)
    End Sub

    ''' <summary>
    ''' フォルダパスの保存情報を読み込みます。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadFileSetting()
        If ExistsFolderSettingSaveDir() = False Then
            Return
        End If

        ' When the file is missing, a linked control is cleared. Without a linked control nothing
        ' happens.
        If File.Exists(MyFPathFullPath) = False Then
            If _folderPathLinkControl IsNot Nothing Then
                _folderPathLinkControl.Text = ""
                Return
            End If
        Else
            ' Without a linked control the loaded path is read and then discarded, because
            ' SelectedPath is not set from it.
            Dim entity As FolderBrowserDialogSaveEntity = CType(SharedIO.XmlDeSerialize(MyFPathFullPath, GetType(FolderBrowserDialogSaveEntity)), FolderBrowserDialogSaveEntity)

            '同期設定がされている場合には、コントロールに設定します。
            If _folderPathLinkControl IsNot Nothing Then
                _folderPathLinkControl.Text = entity.FolderPath
            End If
        End If
    End Sub

    ''' <summary>
    ''' フォルダ選択ダイアログを表示します。
    ''' </summary>
    ''' <param name="isSave">ＯＫボタンで閉じられた場合に、自動でデータの保存を行う場合はtrue</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowDialog(ByVal isSave As Boolean) As DialogResult
        Return ShowDialog(isSave, Nothing)
    End Function
    ''' <summary>
    ''' フォルダ選択ダイアログを表示します。
    ''' </summary>
    ''' <param name="isSave">ＯＫボタンで閉じられた場合に、自動でデータの保存を行う場合はtrue</param>
    ''' <param name="owner">オーナー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowDialog(ByVal isSave As Boolean, ByVal owner As System.Windows.Forms.IWin32Window) As DialogResult
        ' The dialog is cleared first, so empty or rejected link text opens it with no selection
        ' instead of the previous one. Any exception from assigning the text is swallowed.
        _myFolderBrowserDialog.SelectedPath = ""

        '表示の設定
        If _folderPathLinkControl IsNot Nothing AndAlso _folderPathLinkControl.Text.Length <> 0 Then
            Try
                _myFolderBrowserDialog.SelectedPath = _folderPathLinkControl.Text
            Catch ex As Exception
                '何もしない
            End Try
        End If

        '表示
        Dim result As DialogResult
        If owner Is Nothing Then
            result = _myFolderBrowserDialog.ShowDialog()
        Else
            result = _myFolderBrowserDialog.ShowDialog(owner)
        End If

        ' Cancel or any other non-OK result returns before the linked control or the save file is
        ' touched.
        If result <> DialogResult.OK Then
            Return result
        End If

        '表示の設定
        If _folderPathLinkControl IsNot Nothing Then
            _folderPathLinkControl.Text = _myFolderBrowserDialog.SelectedPath
        End If

        '保存の設定
        If isSave AndAlso result = DialogResult.OK Then
            SaveFolderSetting()
        End If

        Return result
    End Function

#End Region


#Region "非公開メソッド"

    Private Function MyFPathDirPath() As String
        Dim fPathDir As String = ""

        ' Every path resolution resets the process-wide current directory to the program folder.
        ' This makes relative FolderPathSaveDir values resolve against the program folder, and it
        ' also affects any other code that relies on the current directory.
        Environment.CurrentDirectory = Application.StartupPath

        Select Case _folderPathSaveDirMode
            Case FolderPathSaveDirModeList.Normal
                ' Normal mode resolves FolderPathSaveDir on its own against the program folder,
                ' e.g. ".\Sample" becomes <program folder>\Sample, and "" is the program folder itself.
                If FolderPathSaveDir = "" Then Return Environment.CurrentDirectory
                Return System.IO.Path.GetFullPath(FolderPathSaveDir)
            Case FolderPathSaveDirModeList.ApplicationData
                fPathDir = SharedApplication.GetSpFolderApplicationData
            Case FolderPathSaveDirModeList.LocalApplicationData
                fPathDir = SharedApplication.GetSpFolderLocalApplicationData
            Case FolderPathSaveDirModeList.MyProgram
                fPathDir = Application.StartupPath()
        End Select

        ' Worked example: LocalApplicationData with FolderPathSaveDir "Sample" gives the local
        ' application data folder plus "\Sample", normalized by GetFullPath.
        Return System.IO.Path.GetFullPath(fPathDir & "\" & FolderPathSaveDir)
    End Function

    Private Function MyFPathFullPath() As String
        ' With the default prefix "FPath", access key "Main" and a linked control named "txtPath",
        ' the file is FPathMaintxtPath.xml in the resolved folder.
        Return MyFPathDirPath() & "\" & MyFPathFileName()
    End Function

    Private Function MyFPathFileName() As String
        ' Without a linked control the name part is empty, so two components with the same prefix
        ' and key share one file.
        Return FolderPathSaveFilePf & FolderPathAccessKey & If(_folderPathLinkControl Is Nothing, "", _folderPathLinkControl.Name) & ".xml"
    End Function

    Private Function ExistsFolderSettingSaveDir() As Boolean
        '"" はカレントディレクトリとみなす。カレントディレクトリは常に存在
        If MyFPathDirPath() <> "" AndAlso Directory.Exists(MyFPathDirPath()) = False Then
            Dim mes As New StringBuilder

            mes.Append("フォルダパス等の設定保存先が見つかりません。").Append(Environment.NewLine)
            mes.Append("保存先のパスが正しいか確認してください。").Append(Environment.NewLine)
            mes.Append(Environment.NewLine)
            mes.Append("保存先のパス：").Append(MyFPathDirPath())

            MessageBox.Show(mes.ToString, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End If

        Return True
    End Function

#End Region


End Class
End Namespace
