' Extends the flow layout panel so that setting Enabled or Visible through this class raises
' EnabledAnyChanged or VisibleAnyChanged for ILinkControl consumers. It also holds a list of link
' settings that can be edited in the designer. The new properties hide the base ones instead of
' overriding them, so only assignments made through a reference of this type raise the events.
' Assignments made through a Control or FlowLayoutPanel reference change the value silently.
Imports System.ComponentModel
Imports Norroto.West.Core.Intfs

Namespace Norroto.West.Core.Forms
<ToolboxBitmap(GetType(FlowLayoutPanel))> _
Public Class FlowLayoutPanelExBase
    Inherits FlowLayoutPanel
    Implements ILinkControl


#Region "公開プロパティ"

    <Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。"), _
        Category("Extend - 動作"), Browsable(True), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property LinkControl() As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
        Get
            Return _linkControl
        End Get
    End Property

#End Region

#Region "イベント"

    Public Event EnabledAnyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ILinkControl.EnabledAnyChanged
    Public Event VisibleAnyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ILinkControl.VisibleAnyChanged

#End Region


#Region "非公開メンバ"

    ''' <summary>
    ''' The list is created with the instance and is never replaced.
    ''' </summary>
    Private _linkControl As New List(Of LinkControlSetteing)

#End Region

    Public Overloads Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value

            ' The event is raised after the base value is set, even when the new value equals the
            ' old one.
            OnEnabledAnyChanged(New EventArgs)
        End Set
    End Property
    Public Overloads Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value

            OnVisibleAnyChanged(New EventArgs)
        End Set
    End Property

    Protected Friend Sub OnEnabledAnyChanged(e As EventArgs) Implements ILinkControl.OnEnabledAnyChanged
        ' Nothing is raised in design mode, so linked controls do not react while the form is
        ' being edited.
        If Me.DesignMode Then
            Return
        End If

        RaiseEvent EnabledAnyChanged(Me, e)
    End Sub

    Protected Friend Sub OnVisibleAnyChanged(e As EventArgs) Implements ILinkControl.OnVisibleAnyChanged
        If Me.DesignMode Then
            Return
        End If

        RaiseEvent VisibleAnyChanged(Me, e)
    End Sub
End Class
End Namespace
