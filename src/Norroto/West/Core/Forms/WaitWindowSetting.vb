' Holds designer-editable options for a WaitWindow and copies them onto a given window through
' InitForm. The options are the title, the cancel button, whether the progress bar shows, and the
' bar style. They are read when InitForm runs, so later changes reach a window only if InitForm is
' called again.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Norroto.West.Core.Forms

<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class WaitWindowSetting

    ''' <summary>
    ''' Each initial value is repeated in its DefaultValue attribute, including the title string, so
    ''' both must change together for the designer to treat the new value as the default.
    ''' </summary>
    Private _title As String = "Please Wait"
    Private _showCancelButton As Boolean = False
    Private _showProgressBar As Boolean = True
    Private _useProgressBarStyle As ProgressBarStyle = ProgressBarStyle.Continuous

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue("Please Wait")>
    <System.ComponentModel.Category("Extend - 全般")>
    <System.ComponentModel.Description("メニュータイトルを設定します")>
    Public Property Title() As String
        Get
            Return Me._title
        End Get
        Set(ByVal value As String)
            Me._title = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Extend - 全般")>
    <System.ComponentModel.Description("キャンセルボタンを表示する場合はTrueを設定してください")>
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ShowCancelButton() As Boolean
        Get
            Return Me._showCancelButton
        End Get
        Set(ByVal value As Boolean)
            Me._showCancelButton = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Extend - 全般")>
    <System.ComponentModel.Description("プログレスバーを表示する場合はTrueを設定してください")>
    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowProgressBar() As Boolean
        Get
            Return Me._showProgressBar
        End Get
        Set(ByVal value As Boolean)
            Me._showProgressBar = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Extend - 全般")>
    <System.ComponentModel.Description("使用するプログレスバーのスタイルを設定してください")>
    <System.ComponentModel.DefaultValue(GetType(ProgressBarStyle), "Continuous")>
    Public Property UseProgressBarStyle() As ProgressBarStyle
        Get
            Return Me._useProgressBarStyle
        End Get
        Set(ByVal value As ProgressBarStyle)
            Me._useProgressBarStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Assigns the four options in turn to the window's Text, ShowCancelButton and ShowProgressBar
    ''' and to the Style of its MyProgressBar. The With block dereferences frm, so passing Nothing
    ''' raises a NullReferenceException at the first assignment, and MyProgressBar must already
    ''' exist when this runs.
    ''' </summary>
    Public Sub InitForm(ByVal frm As WaitWindow)
        With frm
            ''タイトル
            .Text = _title
            ''キャンセルボタン
            .ShowCancelButton = _showCancelButton
            ''プログレスバー
            .ShowProgressBar = _showProgressBar
            ''スタイル
            .MyProgressBar.Style = _useProgressBarStyle
        End With
    End Sub
End Class

End Namespace
