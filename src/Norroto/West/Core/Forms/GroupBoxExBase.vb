' Extends GroupBox with a list of link settings and two events that fire when Enabled or Visible
' is assigned through this class. Each shadowing setter first writes the base property and then
' calls its On… method, which returns without raising the event while the control is in design
' mode.
Imports System.ComponentModel
Imports Norroto.West.Core.Intfs

Namespace Norroto.West.Core.Forms

  <ToolboxBitmap(GetType(GroupBox))> _
  Public Class GroupBoxExBase
    Inherits GroupBox
    Implements Intfs.ILinkControl

    Public Event EnabledAnyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ILinkControl.EnabledAnyChanged
    Public Event VisibleAnyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ILinkControl.VisibleAnyChanged

    ''' <summary>
    ''' Created once and returned as is by LinkControl, so the designer's Content serialization adds
    ''' items to this same list.
    ''' </summary>
    Private _linkControl As List(Of LinkControlSetteing) = New List(Of LinkControlSetteing)

    ''' <summary>連動コントロール情報</summary>
    <Category("Extend - 動作"), _
     Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。"), Browsable(True), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property LinkControl As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
      Get
        Return _linkControl
      End Get
    End Property

    ''' <summary>
    ''' Overloads hides the base member only for callers typed as GroupBoxExBase or a subclass, so
    ''' assigning Enabled through a Control reference goes straight to the base and raises no
    ''' EnabledAnyChanged.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
      Get
        Return MyBase.Enabled
      End Get
      Set(value As Boolean)
        MyBase.Enabled = value
        ' The event is raised on every assignment, even when the value is unchanged, and only
        ' after the base has applied it, so handlers read the new state.
        OnEnabledAnyChanged(New EventArgs)
      End Set
    End Property

    Public Overloads Property Visible As Boolean
      Get
        Return MyBase.Visible
      End Get
      Set(value As Boolean)
        MyBase.Visible = value
        OnVisibleAnyChanged(New EventArgs)
      End Set
    End Property

    Protected Friend Sub OnEnabledAnyChanged(e As System.EventArgs) Implements ILinkControl.OnEnabledAnyChanged
      If DesignMode Then
        Return
      End If

      RaiseEvent EnabledAnyChanged(Me, e)
    End Sub

    Protected Friend Sub OnVisibleAnyChanged(e As System.EventArgs) Implements ILinkControl.OnVisibleAnyChanged
      If DesignMode Then
        Return
      End If

      RaiseEvent VisibleAnyChanged(Me, e)
    End Sub

  End Class
End Namespace
