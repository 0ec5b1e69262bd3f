' Supplies a ProfessionalColorTable whose ToolStrip and ToolStripPanel gradient colours can be
' edited in a property grid. Five private fields hold the colours, and each is exposed twice. One
' copy is a browsable My* read-write property for the designer. The other is a hidden read-only
' override of the matching base property, which a ProfessionalRenderer built on this table reads
' when painting. Paired ShouldSerialize methods keep unchanged colours out of designer code. The
' overrides return the fields directly, so a colour set at run time is used the next time the
' renderer asks for it.
Imports System.Drawing

Namespace Norroto.West.Core.Forms

<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class CustomProfessionalRenderer
    Inherits System.Windows.Forms.ProfessionalColorTable

    ''' <summary>
    ''' The five initial colours are repeated in the ShouldSerialize methods below; changing a
    ''' default in one place but not the other makes the designer persist colours equal to the new
    ''' default, or skip ones that differ from it.
    ''' </summary>
    Private _myToolStripGradientBegin As Color = Color.AliceBlue        '//--- ToolStripのグラデーション開始色を取得します
    Private _myToolStripGradientMiddle As Color = Color.LightBlue       '//--- ToolStripのグラデーション中間色を取得します
    Private _myToolStripGradientEnd As Color = Color.SteelBlue          '//--- ToolStripのグラデーション終了色を取得します
    ''' <summary>
    ''' Both panel colours start as SystemColors.Control, so by default the panel gradient runs
    ''' between two identical colours and shows as a flat fill.
    ''' </summary>
    Private _myToolStripPanelGradientBegin As Color = SystemColors.Control  '//--- ToolStripPanelのグラデーション開始色を取得します
    Private _myToolStripPanelGradientEnd As Color = SystemColors.Control    '//--- ToolStripPanelのグラデーション終了色を取得します

    ''' <summary>
    ''' The designer and PropertyGrid find each ShouldSerialize method by name, so its name must
    ''' match the property exactly. A colour is persisted only while it differs from
    ''' its initial value.
    ''' </summary>
    Protected Function ShouldSerializeMyToolStripGradientBegin() As Boolean
        ' The test uses Color equality, which compares the colour's name and kind as well as its
        ' ARGB value. Color.FromArgb(240, 248, 255) therefore still counts as changed from
        ' Color.AliceBlue and is serialized.
        Return _myToolStripGradientBegin <> Color.AliceBlue
    End Function
    Protected Function ShouldSerializeMyToolStripGradientMiddle() As Boolean
        Return _myToolStripGradientMiddle <> Color.LightBlue
    End Function
    Protected Function ShouldSerializeMyToolStripGradientEnd() As Boolean
        Return _myToolStripGradientEnd <> Color.SteelBlue
    End Function
    Protected Function ShouldSerializeMyToolStripPanelGradientBegin() As Boolean
        ' SystemColors.Control is a named system colour, so a colour with the same ARGB value but
        ' no system name compares unequal and is saved.
        Return _myToolStripPanelGradientBegin <> SystemColors.Control
    End Function
    Protected Function ShouldSerializeMyToolStripPanelGradientEnd() As Boolean
        Return _myToolStripPanelGradientEnd <> SystemColors.Control
    End Function

    ''' <summary>
    ''' ToolStripのグラデーション開始色を取得・設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Extend - 表示")> _
    <System.ComponentModel.Description("ToolStripのグラデーション開始色を取得・設定する")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property MyToolStripGradientBegin() As Color
        Get
            ' Designer-facing getter and setter for the field that the ToolStripGradientBegin
            ' override also returns. Values are stored without checks, so Color.Empty or a
            ' transparent colour reaches the renderer as given.
            Return _myToolStripGradientBegin
        End Get
        Set(ByVal Value As Color)
            _myToolStripGradientBegin = Value
        End Set
    End Property
    ''' <summary>
    ''' ToolStripのグラデーション中間色を取得・設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Extend - 表示")> _
    <System.ComponentModel.Description("ToolStripのグラデーション中間色を取得・設定する")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property MyToolStripGradientMiddle() As Color
        Get
            Return _myToolStripGradientMiddle
        End Get
        Set(ByVal Value As Color)
            _myToolStripGradientMiddle = Value
        End Set
    End Property

    ''' <summary>
    ''' ToolStripのグラデーション終了色を取得・設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Extend - 表示")> _
    <System.ComponentModel.Description("ToolStripのグラデーション終了色を取得・設定する")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property MyToolStripGradientEnd() As Color
        Get
            Return _myToolStripGradientEnd
        End Get
        Set(ByVal Value As Color)
            _myToolStripGradientEnd = Value
        End Set
    End Property

    ''' <summary>
    ''' ToolStripPanelのグラデーション開始色を取得・設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Extend - 表示")> _
    <System.ComponentModel.Description("ToolStripPanelのグラデーション開始色を取得・設定する")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property MyToolStripPanelGradientBegin() As Color
        Get
            Return _myToolStripPanelGradientBegin
        End Get
        Set(ByVal Value As Color)
            _myToolStripPanelGradientBegin = Value
        End Set
    End Property

    ''' <summary>
    ''' ToolStripPanelのグラデーション終了色を取得・設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Extend - 表示")> _
    <System.ComponentModel.Description("ToolStripPanelのグラデーション終了色を取得・設定する")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property MyToolStripPanelGradientEnd() As Color
        Get
            Return _myToolStripPanelGradientEnd
        End Get
        Set(ByVal Value As Color)
            _myToolStripPanelGradientEnd = Value
        End Set
    End Property

    ''' <summary>
    ''' ToolStripのグラデーション開始色を取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property ToolStripGradientBegin() As Color
        Get
            ' Browsable(False) hides this override so the grid shows only
            ' MyToolStripGradientBegin. Reading the field on every call means no separate copy of
            ' the colour is kept here.
            Return _myToolStripGradientBegin
        End Get
    End Property

    ''' <summary>
    ''' ToolStripのグラデーション中間色を取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property ToolStripGradientMiddle() As Color
        Get
            Return _myToolStripGradientMiddle
        End Get
    End Property
    ''' <summary>
    ''' ToolStripのグラデーション終了色を取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property ToolStripGradientEnd() As Color
        Get
            Return _myToolStripGradientEnd
        End Get
    End Property
    ''' <summary>
    ''' ToolStripPanelのグラデーション開始色を取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property ToolStripPanelGradientBegin() As Color
        Get
            Return _myToolStripPanelGradientBegin
        End Get
    End Property
    ''' <summary>
    ''' ToolStripPanelのグラデーション終了色を取得します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property ToolStripPanelGradientEnd() As Color
        Get
            ' Both panel colours default to SystemColors.Control, so setting only one of them
            ' yields a gradient between the system colour and the chosen one.
            Return _myToolStripPanelGradientEnd
        End Get
    End Property

End Class

End Namespace
