Imports System.ComponentModel

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' MyRendererの配色で描画できるツールストリップです。
    ''' </summary>
    Public Class ToolStripExBase
        Inherits ToolStrip

        ''' <summary>
        ''' Holds one color table per tool strip, editable in the designer through MyRenderer.
        ''' Changes take effect only when SetMyRenderer is called.
        ''' </summary>
        Private _myRenderer As New CustomProfessionalRenderer

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' カスタムレンダリングを使用する場合はTrueです。反映はSetMyRendererで行います。
        ''' </summary>
        <DefaultValue(False)> _
        Public Property UseCustomRenderer() As Boolean

        ''' <summary>
        ''' カスタムレンダリングで角を丸めて表示する場合はTrueです。
        ''' </summary>
        <DefaultValue(True)> _
        Public Property RoundedEdges() As Boolean = True

        ''' <summary>
        ''' 描画に使用する配色です。
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MyRenderer() As CustomProfessionalRenderer
            Get
                Return _myRenderer
            End Get
        End Property

        ''' <summary>
        ''' MyRendererの配色をレンダラに反映します。
        ''' </summary>
        Public Sub SetMyRenderer()
            ' Passes the designer-edited table to the overload below, so both paths share one rule
            ' for choosing the renderer.
            SetMyRenderer(_myRenderer)
        End Sub

        ''' <summary>
        ''' 指定した配色をレンダラに反映します。UseCustomRenderer=Falseの場合は標準のレンダラに戻します。
        ''' </summary>
        Public Sub SetMyRenderer(ByVal colorTable As ProfessionalColorTable)
            ' UseCustomRenderer and RoundedEdges are read at call time, so changing either one
            ' later needs another SetMyRenderer call.
            If UseCustomRenderer Then
                ' Builds a new renderer on every call from the given table, copying RoundedEdges
                ' into it.
                Me.Renderer = New ToolStripProfessionalRenderer(colorTable) With {.RoundedEdges = Me.RoundedEdges}
            Else
                ' ManagerRenderMode makes the strip use the ToolStripManager renderer, which
                ' replaces any custom renderer set earlier.
                Me.RenderMode = ToolStripRenderMode.ManagerRenderMode
            End If
        End Sub
    End Class
End Namespace
