' Extends a Panel with an optional etched 3D border and link-change events for its Enabled and
' Visible properties. The border is drawn across the whole client area in OnPaint. It is repainted
' with Refresh whenever the style changes, the panel scrolls or resizes, or a child moves while
' AutoScroll is on, so it stays aligned with the current edges. Setting Enabled or Visible through
' this class first updates the base property and then raises the matching event, so handlers read
' the new value. Both events are suppressed at design time.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design

Namespace Norroto.West.Core.Forms

    <ToolboxBitmap(GetType(Panel))> _
    Public Class PanelExBase
        Inherits Panel
        Implements Intfs.ILinkControl
#Region "Enum"
        ''' <summary>
        ''' None paints nothing extra; Draw3D paints an etched border on all four sides of the
        ''' client area.
        ''' </summary>
        Public Enum BorderStyleList
            None
            Draw3D
        End Enum

#End Region

        '''<summary>他コントロールとのリンク情報</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Browsable(True), Category("Extend - 動作"), Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。")> _
        Public ReadOnly Property LinkControl() As List(Of LinkControlSetteing) Implements Intfs.ILinkControl.LinkControl
            Get
                ' The list is created once by its field initializer, and the property has no
                ' setter, so Content serialization makes the designer fill this same list instead
                ' of replacing it.
                Return _linkControl
            End Get
        End Property
        Public Event EnabledAnyChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Implements Intfs.ILinkControl.EnabledAnyChanged
        Public Event VisibleAnyChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Implements Intfs.ILinkControl.VisibleAnyChanged

        Public Overloads Property Enabled As Boolean
            Set(value As Boolean)
                MyBase.Enabled = value
                ' The event fires on every assignment, even when the value does not change; an
                ' assignment made through a Panel or Control reference goes to the base property
                ' and raises nothing.
                OnEnabledAnyChanged(New System.EventArgs)
            End Set
            Get
                Return MyBase.Enabled
            End Get
        End Property

        Public Overloads Property Visible As Boolean
            Set(value As Boolean)
                MyBase.Visible = value
                ' Same order as Enabled: the base value is updated before the event is raised.
                OnVisibleAnyChanged(New System.EventArgs)
            End Set
            Get
                Return MyBase.Visible
            End Get
        End Property

#Region "イベント発生処理"
        Protected Friend Sub OnEnabledAnyChanged(ByVal e As EventArgs) Implements Intfs.ILinkControl.OnEnabledAnyChanged
            ' Keeps link handlers from running while the panel is being edited in the designer.
            If (Me.DesignMode = True) Then
                Return
            End If
            RaiseEvent EnabledAnyChanged(Me, e)
        End Sub

        Protected Friend Sub OnVisibleAnyChanged(ByVal e As EventArgs) Implements Intfs.ILinkControl.OnVisibleAnyChanged
            If (Me.DesignMode = True) Then
                Return
            End If
            RaiseEvent VisibleAnyChanged(Me, e)
        End Sub
#End Region

        <DefaultValue(GetType(BorderStyleList), "None")> _
        <Browsable(True), Category("Extend - 表示"), Description("拡張ボーダースタイルの設定を行います。")> _
        Public Property BorderStyleEx() As BorderStyleList
            Get
                Return _borderStyleEx
            End Get
            Set(ByVal value As BorderStyleList)
                _borderStyleEx = value
                ' Refresh repaints at once, so switching styles draws or erases the border
                ' immediately.
                Me.Refresh()
            End Set
        End Property
        Private _borderStyleEx As BorderStyleList = BorderStyleList.None

        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
            Select Case _borderStyleEx
                Case BorderStyleList.None
                Case BorderStyleList.Draw3D
                    ' For a 200x100 client area, the border runs from (0,0) with a width of 200
                    ' and a height of 100.
                    ControlPaint.DrawBorder3D(e.Graphics, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, Border3DStyle.Etched, Border3DSide.All)
            End Select
            ' The base OnPaint runs after the border is drawn, so Paint event subscribers draw on
            ' top of it.
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnScroll(se As System.Windows.Forms.ScrollEventArgs)
            If _borderStyleEx <> BorderStyleList.None Then
                ' Scrolling shifts the painted content, so the panel is repainted to redraw the
                ' border at the visible edges.
                MyBase.Refresh()
            End If
            MyBase.OnScroll(se)
        End Sub

        Protected Overrides Sub OnSizeChanged(e As System.EventArgs)
            If _borderStyleEx <> BorderStyleList.None Then
                MyBase.Refresh()
            End If
            MyBase.OnSizeChanged(e)
        End Sub

        ''' <summary>自動スクロールバーの表示反映</summary>
        Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
            If _isAddLocationChangedEvent = False Then
                AddHandler e.Control.LocationChanged, AddressOf AddControlLocationChanged
            End If
            MyBase.OnControlAdded(e)
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As System.Windows.Forms.ControlEventArgs)
            ' RemoveHandler does nothing if this handler was never attached.
            RemoveHandler e.Control.LocationChanged, AddressOf AddControlLocationChanged
            MyBase.OnControlRemoved(e)
        End Sub

        Private Sub AddControlLocationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Moving a child can change the AutoScroll range, which can add or remove scrollbars
            ' and so shift the client edges; the panel repaints only when a border is shown.
            If Me.BorderStyleEx <> PanelExBase.BorderStyleList.None AndAlso Me.AutoScroll Then
                Me.Refresh()
            End If
        End Sub

        Private _linkControl As New List(Of LinkControlSetteing)
        Private _isAddLocationChangedEvent As Boolean = False

    End Class

End Namespace
