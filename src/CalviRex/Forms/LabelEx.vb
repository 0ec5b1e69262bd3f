' Label subclass with three designer-visible flags that FormEx reads on Load to pick a style:
' default title, required title and item name. IsDefaultTitleLabel starts True and the other two
' start False, so an unchanged LabelEx is styled as a default title. Each field initializer
' matches its DefaultValue attribute, so the designer writes only the flags that have been
' changed.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms


Namespace CalviRex.Forms
''' <summary>
''' LabelExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class LabelEx
    Inherits LabelExBase

    <DefaultValue(True), Browsable(True), Description("このプロジェクトで使用する標準タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"), _
     Category("Extend - 初期化")> _
    Public Property IsDefaultTitleLabel() As Boolean
        Get
            Return _isDefaultTitleLabel
        End Get
        Set(ByVal value As Boolean)
            _isDefaultTitleLabel = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True. A label keeps its own appearance only when this flag and the other two are
    ''' all False.
    ''' </summary>
    Private _isDefaultTitleLabel As Boolean = True


    <DefaultValue(False), Browsable(True), Description("このプロジェクトで使用する必須タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"), _
     Category("Extend - 初期化")> _
    Public Property IsMustTitleLabel() As Boolean
        Get
            Return _isMustTitleLabel
        End Get
        Set(ByVal value As Boolean)
            _isMustTitleLabel = value
        End Set
    End Property
    Private _isMustTitleLabel As Boolean = False

    <DefaultValue(False), Browsable(True), Description("このプロジェクトで使用する標準項目名の表示ラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"), _
     Category("Extend - 初期化")> _
    Public Property IsNamesLabel() As Boolean
        Get
            Return _isNamesLabel
        End Get
        Set(ByVal value As Boolean)
            _isNamesLabel = value
        End Set
    End Property
    Private _isNamesLabel As Boolean = False

End Class
End Namespace
