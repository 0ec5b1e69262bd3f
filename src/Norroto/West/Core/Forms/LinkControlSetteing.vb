' Names another Control to link with, plus two flags that choose whether its Enabled and Visible
' state are linked. The class only stores these choices; applying them to controls is left to the
' code that reads them.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Norroto.West.Core.Forms

<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class LinkControlSetteing
    ''' <summary>
    ''' Starts as Nothing, so a new setting links to no control until one is assigned.
    ''' </summary>
    Private _linkControl As Control = Nothing
    ''' <summary>
    ''' Both link flags start True and match their DefaultValue attributes, so the designer writes a
    ''' flag only when it is switched off.
    ''' </summary>
    Private _linkEnabled As Boolean = True
    Private _linkVisible As Boolean = True

    <System.ComponentModel.DefaultValue(GetType(Control), "Nothing")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Extend - その他")>
    <System.ComponentModel.Description("リンクするコントロールを設定します")> _
    Public Property LinkControl() As Control
        Get
            Return Me._linkControl
        End Get
        Set(ByVal value As Control)
            Me._linkControl = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Extend - その他")>
    <System.ComponentModel.Description("Enabledをリンクする場合はTrueを設定してください")>
    <System.ComponentModel.DefaultValue(True)> _
    Public Property LinkEnabled() As Boolean
        Get
            Return Me._linkEnabled
        End Get
        Set(ByVal value As Boolean)
            Me._linkEnabled = value
        End Set
    End Property

    <System.ComponentModel.Category("Extend - その他")>
    <System.ComponentModel.Description("Visibleをリンクする場合はTrueを設定してください")>
    <System.ComponentModel.DefaultValue(True)>
    <System.ComponentModel.Browsable(True)> _
    Public Property LinkVisible() As Boolean
        Get
            Return Me._linkVisible
        End Get
        Set(ByVal value As Boolean)
            Me._linkVisible = value
        End Set
    End Property

End Class

End Namespace
