' A Windows Forms label that can paint itself in one of several preset shapes, optionally with a
' two-band vertical gradient, can draw a search icon at its right edge, and can reset its text on
' request through IControlClear. Every style, color, size and icon property setter stores its
' value and then calls MyRefresh. MyRefresh repaints only in the designer, or once ParentChanged
' has set _isInitComplete. OnPaint dispatches on LabelStyle to one DoPaint routine. Each routine
' takes a MyPaintWorks snapshot of the pattern colors, greys it when disabled, fills and outlines
' a path built by SharedGraphics, and then hands a text rectangle to MyDrawString. The search icon
' is placed by the same arithmetic for drawing and for hit-testing in OnMouseClick, which raises
' SearchIconClick with the names gathered by SetSearchLinkControl.
Option Strict On
Option Explicit On
Option Compare Binary

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Imports Norroto.West.Core
Imports Norroto.West.Core.Forms
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.Utility

Namespace Norroto.West.Core.Forms

    <ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
    Public Class LabelExBase
        Inherits System.Windows.Forms.Label
        Implements IControlClear

        ''' <summary>
        ''' Raised first by ControlClear with cancellable args; a handler that sets Cancel stops the
        ''' clear before the text changes and before ControlCleared is raised.
        ''' </summary>
        Public Event ControlClearing(sender As Object, e As ControlClearingEventArgs) Implements IControlClear.ControlClearing
        ''' <summary>
        ''' Raised at the end of every ControlClear that was not cancelled, whether or not
        ''' IsControlClear let the text be replaced.
        ''' </summary>
        Public Event ControlCleared(sender As Object, e As ControlClearedEventArgs) Implements IControlClear.ControlCleared
        ''' <summary>
        ''' Raised from OnMouseClick for a left click inside the search icon's rectangle, with args
        ''' built from the list of linked control names.
        ''' </summary>
        Public Event SearchIconClick(sender As Object, e As SearchIconClickEventArgs)


#Region " 初期化"

        <Category("Extend - 初期化"), Browsable(True) _
        , Description("ロード時に親コンテナとするコントロールを設定します。設定は拡張フォームで実行されます。") _
        , DefaultValue(GetType(Control), "Nothing")>
        Public Property LoadParent As Control = Nothing

        ''' <summary>
        ''' When False, ControlClear still raises both events but leaves Text as it is.
        ''' </summary>
        <Category("Extend - 初期化"), Browsable(True) _
        , Description("自動でクリア処理を行う場合はTrueを設定します。") _
        , DefaultValue(False)> _
        Public Property IsControlClear As Boolean = False Implements IControlClear.IsControlClear

        ''' <summary>
        ''' Copied into Text by ControlClear, but only when IsControlClear is True.
        ''' </summary>
        <Category("Extend - 初期化"), Browsable(True) _
        , Description("自動でクリア処理が行われた場合に設定される文字です") _
        , DefaultValue("")>
        Public Property [ClearText] As String = ""


#End Region

#Region " デザインパターン設定"


        ''' <summary>
        ''' Chooses the DoPaint routine in OnPaint, while None keeps the standard Label painting.
        ''' The three marked CircleRectB values map to the flags of DoPaintCircleRectB: WithMarkL
        ''' sets only the left mark, WithMarR sets only the right, and WithMarkB sets both.
        ''' </summary>
        Public Enum LabelStyleList As Integer
            None = 0
            CircleRect
            CircleRectWithMark
            CircleRectR
            CircleRectRWithMark
            CircleRectB
            CircleRectBWithMarkL
            CircleRectBWithMarR
            CircleRectBWithMarkB
            BevelRect
            RoundRect
        End Enum

        ''' <summary>
        ''' WebGradation splits the shape into a top half and a bottom half, each with its own
        ''' vertical gradient. GetFillMode turns it back into Normal while the label is disabled.
        ''' </summary>
        Public Enum LabelFillModeList As Integer
            Normal = 0
            WebGradation
        End Enum

        ''' <summary>
        ''' WordWrap makes MyDrawString cut characters from the end of the text until one measured
        ''' line fits the box width; it does not break the text onto further lines.
        ''' </summary>
        Public Enum LabelStringDrawControlModeList As Integer
            Normal = 0
            WordWrap
        End Enum

        ''' <summary>
        ''' The pattern properties below only affect painting when this is not None, because OnPaint
        ''' otherwise defers entirely to the base Label.
        ''' </summary>
        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("パターン化されたスタイルを使用する場合はNone以外を選択してください。") _
        , DefaultValue(GetType(LabelStyleList), "None")> _
        Public Property [LabelStyle] As LabelStyleList
            Set(value As LabelStyleList)
                _labelStyle = value
                MyRefresh()
            End Set
            Get
                Return _labelStyle
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("パターン化されたスタイルの塗り潰しモードを選択してください。") _
        , DefaultValue(GetType(LabelFillModeList), "Normal")> _
        Public Property [LabelFillMode] As LabelFillModeList
            Set(value As LabelFillModeList)
                _labelFillMode = value
                MyRefresh()
            End Set
            Get
                Return _labelFillMode
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
       , Description("文字描画制御モードを選択してください。Normal以外を選択する場合は、テキストの位置を左寄せにしてください") _
       , DefaultValue(GetType(LabelStringDrawControlModeList), "Normal")> _
        Public Property [LabelStringDrawControlMode] As LabelStringDrawControlModeList
            Set(value As LabelStringDrawControlModeList)
                _labelStringDrawControlMode = value
                MyRefresh()
            End Set
            Get
                Return _labelStringDrawControlMode
            End Get
        End Property


        ''' <summary>
        ''' The four back colors feed the fills. In Normal mode, A alone fills the shape and B fills
        ''' the round marks. In WebGradation, A to B grades the top half and C to D grades the
        ''' bottom half, while B still fills the marks.
        ''' </summary>
        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張背景色１を取得／設定します。") _
        , DefaultValue(GetType(Color), "White")> _
        Public Property PatternBackColorA As Color
            Set(value As Color)
                _patternBackColorA = value
                MyRefresh()
            End Set
            Get
                Return _patternBackColorA
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
         , Description("拡張背景色２を取得／設定します。") _
        , DefaultValue(GetType(Color), "White")> _
        Public Property PatternBackColorB As Color
            Set(value As Color)
                _patternBackColorB = value
                MyRefresh()
            End Set
            Get
                Return _patternBackColorB
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
         , Description("拡張背景色３を取得／設定します。") _
        , DefaultValue(GetType(Color), "White")> _
        Public Property PatternBackColorC As Color
            Set(value As Color)
                _patternBackColorC = value
                MyRefresh()
            End Set
            Get
                Return _patternBackColorC
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
         , Description("拡張背景色４を取得／設定します。") _
        , DefaultValue(GetType(Color), "White")> _
        Public Property PatternBackColorD As Color
            Set(value As Color)
                _patternBackColorD = value
                MyRefresh()
            End Set
            Get
                Return _patternBackColorD
            End Get
        End Property

        ''' <summary>
        ''' Border colors follow the same split: A alone outlines the shape in Normal mode, and in
        ''' WebGradation A to B grades the top outline while C to D grades the bottom outline.
        ''' </summary>
        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張線色１を取得／設定します。") _
        , DefaultValue(GetType(Color), "White")> _
        Public Property PatternBorderColorA As Color
            Set(value As Color)
                _patternBorderColorA = value
                MyRefresh()
            End Set
            Get
                Return _patternBorderColorA
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張線色２を取得／設定します。") _
        , DefaultValue(GetType(Color), "White")> _
        Public Property PatternBorderColorB As Color
            Set(value As Color)
                _patternBorderColorB = value
                MyRefresh()
            End Set
            Get
                Return _patternBorderColorB
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張線色３を取得／設定します。") _
        , DefaultValue(GetType(Color), "White")> _
        Public Property PatternBorderColorC As Color
            Set(value As Color)
                _patternBorderColorC = value
                MyRefresh()
            End Set
            Get
                Return _patternBorderColorC
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張線色４を取得／設定します。") _
        , DefaultValue(GetType(Color), "White")> _
        Public Property PatternBorderColorD As Color
            Set(value As Color)
                _patternBorderColorD = value
                MyRefresh()
            End Set
            Get
                Return _patternBorderColorD
            End Get
        End Property


        ''' <summary>
        ''' Every paint routine here draws the text in ForeColorA, which is swapped for Gray when a
        ''' label painted in Normal mode is disabled.
        ''' </summary>
        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張前景色１を取得／設定します。") _
        , DefaultValue(GetType(Color), "Black")> _
        Public Property PatternForeColorA As Color
            Set(value As Color)
                _patternForeColorA = value
                MyRefresh()
            End Set
            Get
                Return _patternForeColorA
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張前景色２を取得／設定します。") _
        , DefaultValue(GetType(Color), "Black")> _
        Public Property PatternForeColorB As Color
            Set(value As Color)
                _patternForeColorB = value
                MyRefresh()
            End Set
            Get
                Return _patternForeColorB
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張前景色３を取得／設定します。") _
        , DefaultValue(GetType(Color), "Black")> _
        Public Property PatternForeColorC As Color
            Set(value As Color)
                _patternForeColorC = value
                MyRefresh()
            End Set
            Get
                Return _patternForeColorC
            End Get
        End Property

        ''' <summary>
        ''' Sets the pen width of every outline and pushes the text and the marks inward. An outline
        ''' is drawn only when this is at least 1, so 0 or 0.5 gives a filled shape with no border.
        ''' </summary>
        <Browsable(True), Category("Extend - デザインパターン") _
         , Description("拡張線サイズ１を取得／設定します。") _
        , DefaultValue(1.0!)> _
        Public Property PatternBorderSizeA As Single
            Set(value As Single)
                _patternBorderSizeA = value
                MyRefresh()
            End Set
            Get
                Return _patternBorderSizeA
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
         , Description("拡張線サイズ２を取得／設定します。") _
        , DefaultValue(1.0!)> _
        Public Property PatternBorderSizeB As Single
            Set(value As Single)
                _patternBorderSizeB = value
                MyRefresh()
            End Set
            Get
                Return _patternBorderSizeB
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張線サイズ３を取得／設定します。") _
        , DefaultValue(1.0!)> _
        Public Property PatternBorderSizeC As Single
            Set(value As Single)
                _patternBorderSizeC = value
                MyRefresh()
            End Set
            Get
                Return _patternBorderSizeC
            End Get
        End Property

        ''' <summary>
        ''' Passed as the corner argument to the bevel path builders and doubled for the
        ''' rounded-rectangle builders, so the default 4 arrives there as 8.
        ''' </summary>
        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張角のサイズ１を取得／設定します。") _
        , DefaultValue(4.0!)> _
        Public Property PatternCornerSizeA As Single
            Set(value As Single)
                _patternCornerSizeA = value
                MyRefresh()
            End Set
            Get
                Return _patternCornerSizeA
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張角のサイズ２を取得／設定します。") _
        , DefaultValue(4.0!)> _
        Public Property PatternCornerSizeB As Single
            Set(value As Single)
                _patternCornerSizeB = value
                MyRefresh()
            End Set
            Get
                Return _patternCornerSizeB
            End Get
        End Property

        <Browsable(True), Category("Extend - デザインパターン") _
        , Description("拡張角のサイズ３を取得／設定します。") _
        , DefaultValue(4.0!)> _
        Public Property PatternCornerSizeC As Single
            Set(value As Single)
                _patternCornerSizeC = value
                MyRefresh()
            End Set
            Get
                Return _patternCornerSizeC
            End Get
        End Property


        ''' <summary>
        ''' Backing fields start at the same values named in each property's DefaultValue attribute,
        ''' so the designer sees untouched properties as default and does not serialize them.
        ''' </summary>
        Private _patternBackColorA As Color = Color.White
        Private _patternBackColorB As Color = Color.White
        Private _patternBackColorC As Color = Color.White
        Private _patternBackColorD As Color = Color.White
        Private _patternBorderColorA As Color = Color.White
        Private _patternBorderColorB As Color = Color.White
        Private _patternBorderColorC As Color = Color.White
        Private _patternBorderColorD As Color = Color.White
        Private _patternForeColorA As Color = Color.Black
        Private _patternForeColorB As Color = Color.Black
        Private _patternForeColorC As Color = Color.Black
        Private _patternBorderSizeA As Single = 1.0!
        Private _patternBorderSizeB As Single = 1.0!
        Private _patternBorderSizeC As Single = 1.0!
        Private _patternCornerSizeA As Single = 4.0!
        Private _patternCornerSizeB As Single = 4.0!
        Private _patternCornerSizeC As Single = 4.0!

        ''' <summary>
        ''' Defaults give no style, a plain fill and untruncated text, matching the attributes on
        ''' the three properties above.
        ''' </summary>
        Private _labelStyle As LabelStyleList = LabelStyleList.None
        Private _labelFillMode As LabelFillModeList = LabelFillModeList.Normal
        Private _labelStringDrawControlMode As LabelStringDrawControlModeList = LabelStringDrawControlModeList.Normal

        ''' <summary>
        ''' Per-paint copy of the pattern colors. Color is a structure, so a paint routine can
        ''' overwrite these fields with disabled greys without changing the label's own properties.
        ''' </summary>
        Private Class MyPaintWorks
            Public BackColorA, BackColorB, BackColorC, BackColorD _
                , BorderColorA, BorderColorB, BorderColorC, BorderColorD _
                , ForeColorA, ForeColorB, ForeColorC As Color
            Public Sub New(lbl As LabelExBase)
                With lbl
                    BackColorA = .PatternBackColorA
                    BackColorB = .PatternBackColorB
                    BackColorC = .PatternBackColorC
                    BackColorD = .PatternBackColorD
                    BorderColorA = .PatternBorderColorA
                    BorderColorB = .PatternBorderColorB
                    BorderColorC = .PatternBorderColorC
                    BorderColorD = .PatternBorderColorD
                    ForeColorA = .PatternForeColorA
                    ForeColorB = .PatternForeColorB
                    ForeColorC = .PatternForeColorC
                End With
            End Sub
        End Class
#End Region

#Region " サーチボタン関係"
        ''' <summary>
        ''' Controls both the icon drawn at the end of OnPaint and the click test in OnMouseClick,
        ''' so turning it off also stops SearchIconClick.
        ''' </summary>
        <Category("Extend - アイコン"), Browsable(True) _
        , Description("検索アイコンの表示する場合はTrueを設定します。") _
        , DefaultValue(False)> _
        Public Property ShowSearchIcon As Boolean
            Set(value As Boolean)
                _showSearchIcon = value
                MyRefresh()
            End Set
            Get
                Return _showSearchIcon
            End Get
        End Property

        ''' <summary>
        ''' Hidden from the property grid. The getter hands out the list object itself, so callers
        ''' can change its contents as well as SetSearchLinkControl.
        ''' </summary>
        <Category("Extend - 検索"), Browsable(False) _
        , Description("検索アイコンクリック時の検索連動するコントロール名を格納した配列を取得します。")>
        Public ReadOnly Property [SearchLinkControls] As List(Of String)
            Get
                Return _searchLinkControls
            End Get
        End Property

        Private _showSearchIcon As Boolean = False
        ''' <summary>
        ''' Created with the label and never reassigned in this class, so SearchLinkControls returns
        ''' the same instance for the label's lifetime.
        ''' </summary>
        Private _searchLinkControls As New List(Of String)
#End Region

        ''' <summary>
        ''' Stays False until the first ParentChanged; while it is False at run time, MyRefresh
        ''' skips repainting.
        ''' </summary>
        Private _isInitComplete As Boolean = False

        Protected Overrides Sub OnMouseClick(e As System.Windows.Forms.MouseEventArgs)

            ' Only a left click counts as an icon click, and only while the icon is shown.
            If _showSearchIcon _
                AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
                Dim rect = GetDrawSearchIconRect()
                ' The test is inclusive on all four sides, so one column and one row beyond the
                ' image also hit. For example, a 16 pixel icon at X 82 accepts e.X from 82 through
                ' 98.
                If rect.X <= e.X AndAlso e.X <= rect.X + rect.Width _
                    AndAlso rect.Y <= e.Y AndAlso e.Y <= rect.Y + rect.Height Then

                    Dim args As New SearchIconClickEventArgs(_searchLinkControls)
                    RaiseEvent SearchIconClick(Me, args)
                End If
            End If

            ' Runs even after an icon click, so ordinary MouseClick handlers also fire for clicks
            ' on the icon.
            MyBase.OnMouseClick(e)
        End Sub

        ''' <summary>
        ''' Disabled painting swaps in grey colors and a greyed icon, so a change of Enabled needs a
        ''' repaint.
        ''' </summary>
        Private Sub LabelExBase_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
            MyRefresh()
        End Sub
        ''' <summary>
        ''' Set on any parent change, including removal from a parent, and never reset to False in
        ''' this class.
        ''' </summary>
        Private Sub LabelExBase_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged

            _isInitComplete = True

        End Sub
        ''' <summary>
        ''' MyDrawString maps TextAlign to StringFormat alignment, so the styled paint has to be
        ''' redone when it changes.
        ''' </summary>
        Private Sub LabelExBase_TextAlignChanged(sender As Object, e As EventArgs) Handles Me.TextAlignChanged
            MyRefresh()
        End Sub

        Public Sub ControlClear() Implements IControlClear.ControlClear

            Dim ev = New ControlClearingEventArgs()
            RaiseEvent ControlClearing(Me, ev)
            If ev.Cancel Then
                Exit Sub
            End If

            If Me.IsControlClear Then
                ' Reads the backing field generated for the ClearText auto-property; Visual Basic
                ' matches the name without regard to case.
                Me.Text = _clearText
            End If

            Dim evCr = New ControlClearedEventArgs()
            RaiseEvent ControlCleared(Me, evCr)

        End Sub

        ''' <summary>
        ''' Records the control by Name and skips a name already present, compared ordinally and
        ''' case-sensitively, so different controls with equal names share one entry. Passing
        ''' Nothing throws when Name is read.
        ''' </summary>
        Protected Friend Sub SetSearchLinkControl(ctl As System.Windows.Forms.Control)
            If _searchLinkControls.Contains(ctl.Name) Then
                Exit Sub
            End If

            _searchLinkControls.Add(ctl.Name)

        End Sub

#Region " Refreshイベント・Enabled"

        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)

            ' Styled labels never call MyBase.OnPaint, so the base Label does not draw the text
            ' and only the chosen DoPaint routine does.
            If LabelStyle = LabelStyleList.None Then
                MyBase.OnPaint(e)
            Else
                Select Case LabelStyle
                    Case LabelStyleList.CircleRect
                        DoPaintCircleRect(e, False)
                    Case LabelStyleList.CircleRectWithMark
                        DoPaintCircleRect(e, True)
                    Case LabelStyleList.CircleRectR
                        DoPaintCircleRectR(e, False)
                    Case LabelStyleList.CircleRectRWithMark
                        DoPaintCircleRectR(e, True)
                    Case LabelStyleList.CircleRectB
                        DoPaintCircleRectB(e, False, False)
                    Case LabelStyleList.CircleRectBWithMarkL
                        DoPaintCircleRectB(e, True, False)
                    Case LabelStyleList.CircleRectBWithMarR
                        DoPaintCircleRectB(e, False, True)
                    Case LabelStyleList.CircleRectBWithMarkB
                        DoPaintCircleRectB(e, True, True)
                    Case LabelStyleList.BevelRect
                        DoPaintBevelRect(e)
                    Case LabelStyleList.RoundRect
                        DoPaintRoundRect(e)
                End Select
            End If

            '検索ボタンの描画
            If ShowSearchIcon Then
                ' Drawn after the shape and text, so the icon sits on top of both, and it is drawn
                ' for unstyled labels as well. Each image from GetSearchIcon is disposed here once
                ' it has been drawn.
                Using img As Image = GetSearchIcon()
                    Dim pt As Point = GetDrawSearchIconPoint(img)
                    If Me.Enabled Then
                        e.Graphics.DrawImage(img, pt)
                    Else
                        ' A disabled label gets the icon drawn greyed against BackColor instead of
                        ' in color.
                        ControlPaint.DrawImageDisabled(e.Graphics, img, pt.X, pt.Y, Me.BackColor)
                    End If
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Grades from colorA at the top of the path's bounds to colorB at the bottom.
        ''' </summary>
        Private Sub MyFillPathGradient(g As Graphics, ps As GraphicsPath, colorA As Color, colorB As Color)

            Using b As New LinearGradientBrush(ps.GetBounds(), colorA, colorB, LinearGradientMode.Vertical)
                g.FillPath(b, ps)
            End Using

        End Sub
        ''' <summary>
        ''' Takes the gradient rectangle from the caller instead of from the path bounds, and always
        ''' uses PatternBorderSizeA as the pen width.
        ''' </summary>
        Private Sub MyDrawPathGradient(g As Graphics, rect As RectangleF, ps As GraphicsPath, colorA As Color, colorB As Color)

            Using b As New LinearGradientBrush(rect, colorA, colorB, LinearGradientMode.Vertical)
                Using p As New Pen(b, PatternBorderSizeA)
                    g.DrawPath(p, ps)
                End Using
            End Using

        End Sub

        Private Sub MyDrawString(g As Graphics, dRect As RectangleF, dColor As Color)

            Dim drawRect = New RectangleF(dRect.X, dRect.Y, dRect.Width, dRect.Height)
            Dim drawStr As String = Me.Text
            'Padding加算処理
            drawRect.X = drawRect.X + MyBase.Padding.Left
            drawRect.Y = drawRect.Y + MyBase.Padding.Top
            drawRect.Width = drawRect.Width - (MyBase.Padding.Left + MyBase.Padding.Right)
            drawRect.Height = drawRect.Height - (MyBase.Padding.Top + MyBase.Padding.Bottom)

            Using b As New SolidBrush(dColor)
                Using f As New StringFormat()
                    ' The column of TextAlign picks the horizontal alignment, and any right-hand
                    ' value falls through to Far.
                    Select Case MyBase.TextAlign
                        Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                            f.Alignment = StringAlignment.Near
                        Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                            f.Alignment = StringAlignment.Center
                        Case Else
                            f.Alignment = StringAlignment.Far
                    End Select

                    Dim sz As SizeF = g.MeasureString(Me.Text, Me.Font)

                    ' The row of TextAlign picks the vertical alignment, and the top values fall
                    ' through to Near.
                    Select Case MyBase.TextAlign
                        Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                            f.LineAlignment = StringAlignment.Far
                        Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                            f.LineAlignment = StringAlignment.Center
                        Case Else
                            f.LineAlignment = StringAlignment.Near
                    End Select
                    If _labelStringDrawControlMode <> LabelStringDrawControlModeList.Normal Then
                        Select Case _labelStringDrawControlMode
                            Case LabelStringDrawControlModeList.WordWrap
                                ' Drops one character from the end on each pass until a
                                ' single-line measurement fits the width. For example, "ABCDEF" in
                                ' a box that holds four characters is drawn as "ABCD", with no
                                ' ellipsis. The measure does not use the StringFormat.
                                Do Until g.MeasureString(drawStr, Me.Font).Width <= drawRect.Width
                                    ' A zero or negative width may never be met, so stopping at
                                    ' the empty string keeps the loop finite and keeps Remove from
                                    ' being called with -1.
                                    If drawStr.Length = 0 Then
                                        Exit Do
                                    End If
                                    drawStr = drawStr.Remove(drawStr.Length - 1)
                                Loop

                        End Select


                    End If

                    ' The string is laid out inside drawRect with the chosen alignment, so in
                    ' Normal mode long text wraps within the box.
                    g.DrawString(drawStr, Me.Font, b, drawRect, f)

                End Using
            End Using

        End Sub

        ''' <summary>
        ''' Disabled labels are never painted with WebGradation, so the grey overrides in the Normal
        ''' branches reach every disabled styled label.
        ''' </summary>
        Private Function GetFillMode() As LabelFillModeList

            Dim tfm As LabelFillModeList = _labelFillMode
            If Not Me.Enabled _
                AndAlso _labelFillMode = LabelFillModeList.WebGradation Then
                tfm = LabelFillModeList.Normal
            End If

            Return tfm

        End Function

        'Searchアイコ関係
        Private Function GetSearchIcon() As Image
            ' Every caller wraps the returned image in a Using block and disposes it.
            Return My.Resources.search16
        End Function
        Private Function GetDrawSearchIconPoint() As Point
            Using img As Image = GetSearchIcon()
                Return GetDrawSearchIconPoint(img)
            End Using
        End Function
        ''' <summary>
        ''' Places the icon 2 pixels in from the right edge and centres it vertically with integer
        ''' division. For example, a 100 by 24 label with a 16 by 16 image gives (82, 4).
        ''' </summary>
        Private Function GetDrawSearchIconPoint(img As Image) As Point

            Dim pt As New Point(MyBase.Width - img.Width - 2, (MyBase.Height - img.Height) \ 2)
            Return pt

        End Function
        ''' <summary>
        ''' Loads a temporary icon only to read its size, and disposes it before returning the
        ''' rectangle.
        ''' </summary>
        Private Function GetDrawSearchIconRect() As Rectangle
            Using img As Image = GetSearchIcon()
                Return GetDrawSearchIconRect(img)
            End Using
        End Function
        ''' <summary>
        ''' Uses the same arithmetic as GetDrawSearchIconPoint, so the hit area in OnMouseClick
        ''' matches where OnPaint draws the icon.
        ''' </summary>
        Private Function GetDrawSearchIconRect(img As Image) As Rectangle

            Dim r As New Rectangle(MyBase.Width - img.Width - 2, (MyBase.Height - img.Height) \ 2, img.Width, img.Height)
            Return r

        End Function

        '描画処理関数
        Private Sub DoPaintCircleRect(e As System.Windows.Forms.PaintEventArgs, isMark As Boolean)
            ' A label 10 pixels or less in either dimension gets no shape, mark or text from this
            ' routine; the search icon may still be drawn by OnPaint afterwards.
            If MyBase.Height <= 10 _
                OrElse MyBase.Width <= 10 Then
                Return
            End If
            ' Anti-aliasing stays set on the Graphics, so the text and the search icon drawn
            ' afterwards are smoothed too.
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

            'パターン色を設定
            Dim ptns As New MyPaintWorks(Me)
            Dim rf = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, PatternBorderSizeA)
            Select Case GetFillMode()
                Case LabelFillModeList.Normal
                    ' Gives a silver fill, grey border and grey text. BackColorB turns grey too
                    ' because the round mark is filled with it.
                    If Not Me.Enabled Then
                        ptns.BackColorA = Color.Silver
                        ptns.BackColorB = Color.Gray
                        ptns.BorderColorA = Color.Gray
                        ptns.ForeColorA = Color.Gray
                    End If

                    Dim ps = SharedGraphics.CreatePathCircleRectL(rf)
                    Using b As New SolidBrush(ptns.BackColorA)
                        e.Graphics.FillPath(b, ps)
                    End Using
                    ' Written as size minus 1 not below zero, which means an outline needs a pen
                    ' width of at least 1.
                    If PatternBorderSizeA - 1 >= 0 Then
                        Using p As New Pen(ptns.BorderColorA, PatternBorderSizeA)
                            e.Graphics.DrawPath(p, ps)
                        End Using
                    End If
                    ps.Dispose()

                Case LabelFillModeList.WebGradation
                    '上半分の領域で塗りつぶし
                    Dim rfA As RectangleF = New RectangleF(rf.X, rf.Y, rf.Width, rf.Height / 2.0!)
                    ' The top half is built twice: with True for this fill, and with False for the
                    ' outline drawn below.
                    Dim psA = SharedGraphics.CreatePathCircleRectLForTop(rfA, True)

                    MyFillPathGradient(e.Graphics, psA, ptns.BackColorA, ptns.BackColorB)

                    '枠線
                    psA.Dispose()
                    psA = SharedGraphics.CreatePathCircleRectLForTop(rfA, False)
                    If PatternBorderSizeA - 1 >= 0 Then
                        ' The outline gradient runs from the origin to the bottom-right corner of
                        ' the top half, so it also covers any offset of rf.
                        Dim rft As RectangleF = New RectangleF(0, 0, rfA.Width + rfA.X, rfA.Height + rfA.Y)
                        MyDrawPathGradient(e.Graphics, rft, psA, ptns.BorderColorA, ptns.BorderColorB)
                    End If

                    '下半分の領域で塗りつぶし
                    Dim rfB As RectangleF = New RectangleF(rf.X, rfA.Height, rf.Width, rf.Height - rfA.Height)
                    '0.5以下の場合の輪郭線誤差対応
                    If PatternBorderSizeA = 1.0 Then
                        ' Only for a border of exactly 1, the bottom half starts one pixel higher
                        ' and grows by one pixel, overlapping the top half. For example, rf height
                        ' 20 moves the bottom band from Y 10 height 10 to Y 9 height 11.
                        rfB.Y = rfB.Y - 1
                        rfB.Height = rfB.Height + 1
                    End If

                    ' The top outline path is disposed only here, after it has been drawn.
                    psA.Dispose()
                    Dim psB = SharedGraphics.CreatePathCircleRectLForBottom(rfB, True)
                    MyFillPathGradient(e.Graphics, psB, ptns.BackColorC, ptns.BackColorD)

                    psB.Dispose()
                    psB = SharedGraphics.CreatePathCircleRectLForBottom(rfB, False)
                    If PatternBorderSizeA - 1 >= 0 Then

                        ' This gradient reaches from the top of the bottom band down to the
                        ' control's bottom edge.
                        Dim rfc As RectangleF = New RectangleF(rfB.X, rfB.Y, rfB.Width + rfB.X, MyBase.Height - rfB.Y)
                        MyDrawPathGradient(e.Graphics, rfc, psB, ptns.BorderColorC, ptns.BorderColorD)

                    End If
                    psB.Dispose()
            End Select
            ' The mark is a 10 pixel circle placed 3 pixels inside the border at the left and
            ' filled with BackColorB.
            If isMark Then
                '名称マークを描画
                Using b As New SolidBrush(ptns.BackColorB)
                    ' Centres the mark on (Height - 1) / 2. For example, Height 25 gives cy 12 and
                    ' a circle from Y 7 to Y 17.
                    Dim cy = (MyBase.Height - 1) / 2.0!
                    e.Graphics.FillEllipse(b, PatternBorderSizeA + 3, cy - 5, 10, 10)
                End Using
            End If

            Dim rt As New RectangleF

            Dim tLM As Single = 10.0
            If Not isMark Then
                tLM = 0
            End If

            ' The text starts past the mark when there is one. With border 1 and a mark on a 100
            ' pixel label, X is 16 and the width is 100 - 1 - 16 - 2 = 81; without a mark, X is 6
            ' and the width is 91.
            rt.X = tLM + PatternBorderSizeA + 5.0!
            rt.Y = 1.0!
            rt.Width = MyBase.Width - PatternBorderSizeA - rt.X - 2.0!
            ' The box starts at Y 1 but keeps the full control height.
            rt.Height = MyBase.Height

            MyDrawString(e.Graphics, rt, ptns.ForeColorA)
        End Sub

        ''' <summary>
        ''' Follows DoPaintCircleRect step by step, but uses the R path builders and puts the mark
        ''' at the right.
        ''' </summary>
        Private Sub DoPaintCircleRectR(e As System.Windows.Forms.PaintEventArgs, isMark As Boolean)
            If MyBase.Height <= 10 _
                OrElse MyBase.Width <= 10 Then
                Return
            End If

            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

            'パターン色を設定

            Dim ptns As New MyPaintWorks(Me)

            Dim rf = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, PatternBorderSizeA)

            Select Case GetFillMode()
                Case LabelFillModeList.Normal

                    If Not Me.Enabled Then
                        ptns.BackColorA = Color.Silver
                        ptns.BackColorB = Color.Gray
                        ptns.BorderColorA = Color.Gray
                        ptns.ForeColorA = Color.Gray
                    End If
                    Dim ps = SharedGraphics.CreatePathCircleRectR(rf)

                    Using b As New SolidBrush(ptns.BackColorA)
                        e.Graphics.FillPath(b, ps)
                    End Using
                    If PatternBorderSizeA - 1 >= 0 Then
                        Using p As New Pen(ptns.BorderColorA, PatternBorderSizeA)
                            e.Graphics.DrawPath(p, ps)
                        End Using
                    End If
                    ps.Dispose()

                Case LabelFillModeList.WebGradation
                    '上半分の領域で塗りつぶし
                    Dim rfA As RectangleF = New RectangleF(rf.X, rf.Y, rf.Width, rf.Height / 2.0!)
                    Dim psA = SharedGraphics.CreatePathCircleRectRForTop(rfA, True)

                    MyFillPathGradient(e.Graphics, psA, ptns.BackColorA, ptns.BackColorB)

                    '枠線
                    psA.Dispose()
                    psA = SharedGraphics.CreatePathCircleRectRForTop(rfA, False)
                    If PatternBorderSizeA - 1 >= 0 Then
                        Dim rft As RectangleF = New RectangleF(0, 0, rfA.Width + rfA.X, rfA.Height + rfA.Y)
                        MyDrawPathGradient(e.Graphics, rft, psA, ptns.BorderColorA, ptns.BorderColorB)
                    End If

                    '下半分の領域で塗りつぶし
                    Dim rfB As RectangleF = New RectangleF(rf.X, rfA.Height, rf.Width, rf.Height - rfA.Height)
                    '0.5以下の場合の輪郭線誤差対応
                    If PatternBorderSizeA = 1.0 Then
                        rfB.Y = rfB.Y - 1
                        rfB.Height = rfB.Height + 1
                    End If

                    psA.Dispose()
                    Dim psB = SharedGraphics.CreatePathCircleRectRForBottom(rfB, True)
                    MyFillPathGradient(e.Graphics, psB, ptns.BackColorC, ptns.BackColorD)

                    psB.Dispose()
                    psB = SharedGraphics.CreatePathCircleRectRForBottom(rfB, False)
                    If PatternBorderSizeA - 1 >= 0 Then
                        Dim rfc As RectangleF = New RectangleF(rfB.X, rfB.Y, rfB.Width + rfB.X, MyBase.Height - rfB.Y)
                        MyDrawPathGradient(e.Graphics, rfc, psB, ptns.BorderColorC, ptns.BorderColorD)
                    End If
                    psB.Dispose()
            End Select
            If isMark Then
                '名称マークを描画
                Using b As New SolidBrush(ptns.BackColorB)
                    Dim cy = (MyBase.Height - 1) / 2.0!
                    ' Mark sits 3 pixels inside the border from the right edge, so a 100 pixel
                    ' label with border 1 puts it at X 86.
                    e.Graphics.FillEllipse(b, MyBase.Width - 10.0! - PatternBorderSizeA - 3.0!, cy - 5, 10, 10)
                End Using
            End If

            Dim rt As New RectangleF
            Dim tRM As Single = 10.0
            If Not isMark Then
                tRM = 0
            End If
            ' Text starts 2 pixels inside the border and gives up 10 pixels on the right when
            ' there is a mark. With border 1 and a mark on a 100 pixel label, X is 3 and the width
            ' is 84.
            rt.X = PatternBorderSizeA + 2.0!
            rt.Y = 1.0!
            rt.Width = MyBase.Width - PatternBorderSizeA - tRM - 2.0! - rt.X
            rt.Height = MyBase.Height

            MyDrawString(e.Graphics, rt, ptns.ForeColorA)

        End Sub

        ''' <summary>
        ''' Uses the LR path builders and can place a mark at either end or both, with the two flags
        ''' coming from the enum value chosen in OnPaint.
        ''' </summary>
        Private Sub DoPaintCircleRectB(e As System.Windows.Forms.PaintEventArgs, isMarkL As Boolean, isMarkR As Boolean)
            If MyBase.Height <= 10 _
                OrElse MyBase.Width <= 10 Then
                Return
            End If

            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

            Dim ptns As New MyPaintWorks(Me)

            Dim rf = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, PatternBorderSizeA)

            Select Case GetFillMode()
                Case LabelFillModeList.Normal

                    If Not Me.Enabled Then
                        ptns.BackColorA = Color.Silver
                        ptns.BackColorB = Color.Gray
                        ptns.BorderColorA = Color.Gray
                        ptns.ForeColorA = Color.Gray
                    End If
                    Dim ps = SharedGraphics.CreatePathCircleRectLR(rf)

                    Using b As New SolidBrush(ptns.BackColorA)
                        e.Graphics.FillPath(b, ps)
                    End Using
                    If PatternBorderSizeA - 1 >= 0 Then
                        Using p As New Pen(ptns.BorderColorA, PatternBorderSizeA)
                            e.Graphics.DrawPath(p, ps)
                        End Using
                    End If
                    ps.Dispose()

                Case LabelFillModeList.WebGradation
                    '上半分の領域で塗りつぶし
                    Dim rfA As RectangleF = New RectangleF(rf.X, rf.Y, rf.Width, rf.Height / 2.0!)
                    Dim psA = SharedGraphics.CreatePathCircleRectLRForTop(rfA, True)

                    MyFillPathGradient(e.Graphics, psA, ptns.BackColorA, ptns.BackColorB)

                    '枠線
                    psA.Dispose()
                    psA = SharedGraphics.CreatePathCircleRectLRForTop(rfA, False)
                    If PatternBorderSizeA - 1 >= 0 Then
                        Dim rft As RectangleF = New RectangleF(0, 0, rfA.Width + rfA.X, rfA.Height + rfA.Y)
                        MyDrawPathGradient(e.Graphics, rft, psA, ptns.BorderColorA, ptns.BorderColorB)
                    End If

                    '下半分の領域で塗りつぶし
                    Dim rfB As RectangleF = New RectangleF(rf.X, rfA.Height, rf.Width, rf.Height - rfA.Height)
                    '0.5以下の場合の輪郭線誤差対応
                    If PatternBorderSizeA = 1.0 Then
                        rfB.Y = rfB.Y - 1
                        rfB.Height = rfB.Height + 1
                    End If

                    psA.Dispose()
                    Dim psB = SharedGraphics.CreatePathCircleRectLRForBottom(rfB, True)
                    MyFillPathGradient(e.Graphics, psB, ptns.BackColorC, ptns.BackColorD)

                    psB.Dispose()
                    psB = SharedGraphics.CreatePathCircleRectLRForBottom(rfB, False)
                    If PatternBorderSizeA - 1 >= 0 Then
                        Dim rfc As RectangleF = New RectangleF(rfB.X, rfB.Y, rfB.Width + rfB.X, MyBase.Height - rfB.Y)
                        MyDrawPathGradient(e.Graphics, rfc, psB, ptns.BorderColorC, ptns.BorderColorD)
                    End If
                    psB.Dispose()
            End Select
            If isMarkL Then
                '名称マークを描画
                Using b As New SolidBrush(ptns.BackColorB)
                    Dim cy = (MyBase.Height - 1) / 2.0!
                    ' Left mark, at the same position DoPaintCircleRect uses.
                    e.Graphics.FillEllipse(b, PatternBorderSizeA + 3, cy - 5, 10, 10)
                End Using
            End If
            If isMarkR Then
                Using b As New SolidBrush(ptns.BackColorB)
                    Dim cy = (MyBase.Height - 1) / 2.0!
                    ' Right mark, at the same position DoPaintCircleRectR uses.
                    e.Graphics.FillEllipse(b, MyBase.Width - 10.0! - PatternBorderSizeA - 3.0!, cy - 5, 10, 10)
                End Using
            End If

            Dim rt As New RectangleF
            Dim tLM As Single = 10.0
            If Not isMarkL Then
                tLM = 0
            End If
            Dim tRM As Single = 10.0
            If Not isMarkR Then
                tRM = 0
            End If

            ' Each mark takes 10 pixels from its side. With both marks, border 1 and width 100, X
            ' is 16 and the width is 100 - 1 - 10 - 2 - 16 = 71.
            rt.X = tLM + PatternBorderSizeA + 5.0!
            rt.Y = 1.0!
            rt.Width = MyBase.Width - PatternBorderSizeA - tRM - 2.0! - rt.X
            rt.Height = MyBase.Height

            MyDrawString(e.Graphics, rt, ptns.ForeColorA)

        End Sub

        ''' <summary>
        ''' Unlike the other shapes, this routine does not switch on anti-aliasing, so its outline
        ''' is drawn in whatever smoothing mode the Graphics already has.
        ''' </summary>
        Private Sub DoPaintBevelRect(e As System.Windows.Forms.PaintEventArgs)

            If MyBase.Height <= 10 _
                OrElse MyBase.Width <= 10 Then
                Return
            End If

            Dim rf = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, PatternBorderSizeA)

            'パターン色を設定
            Dim ptns As New MyPaintWorks(Me)
            Select Case GetFillMode()
                Case LabelFillModeList.Normal

                    ' No mark is drawn here, so BackColorB keeps its own value when the label is
                    ' disabled.
                    If Not Me.Enabled Then
                        ptns.BackColorA = Color.Silver
                        ptns.BorderColorA = Color.Gray
                        ptns.ForeColorA = Color.Gray
                    End If
                    ' Corner size A is the only corner value used, and it is passed unchanged to
                    ' every bevel path call in this routine.
                    Dim ps = SharedGraphics.CreatePathBevelRect(rf, PatternCornerSizeA)

                    Using b As New SolidBrush(ptns.BackColorA)
                        e.Graphics.FillPath(b, ps)
                    End Using
                    If PatternBorderSizeA - 1 >= 0 Then
                        Using p As New Pen(ptns.BorderColorA, PatternBorderSizeA)
                            e.Graphics.DrawPath(p, ps)
                        End Using
                    End If
                    ps.Dispose()

                Case LabelFillModeList.WebGradation
                    '上半分の領域で塗りつぶし
                    Dim rfA As RectangleF = New RectangleF(rf.X, rf.Y, rf.Width, rf.Height / 2.0!)
                    Dim psA = SharedGraphics.CreatePathBevelRectForTop(rfA, True, PatternCornerSizeA)

                    MyFillPathGradient(e.Graphics, psA, ptns.BackColorA, ptns.BackColorB)

                    '枠線
                    psA.Dispose()
                    psA = SharedGraphics.CreatePathBevelRectForTop(rfA, False, PatternCornerSizeA)
                    If PatternBorderSizeA - 1 >= 0 Then
                        Dim rft As RectangleF = New RectangleF(0, 0, rfA.Width + rfA.X, rfA.Height + rfA.Y)
                        MyDrawPathGradient(e.Graphics, rft, psA, ptns.BorderColorA, ptns.BorderColorB)
                    End If

                    '下半分の領域で塗りつぶし
                    Dim rfB As RectangleF = New RectangleF(rf.X, rfA.Height, rf.Width, rf.Height - rfA.Height)
                    '0.5以下の場合の輪郭線誤差対応
                    If PatternBorderSizeA = 1.0 Then
                        rfB.Y = rfB.Y - 1
                        rfB.Height = rfB.Height + 1
                    End If

                    psA.Dispose()
                    Dim psB = SharedGraphics.CreatePathBevelRectForBottom(rfB, True, PatternCornerSizeA)
                    MyFillPathGradient(e.Graphics, psB, ptns.BackColorC, ptns.BackColorD)

                    psB.Dispose()
                    psB = SharedGraphics.CreatePathBevelRectForBottom(rfB, False, PatternCornerSizeA)
                    If PatternBorderSizeA - 1 >= 0 Then
                        Dim rfc As RectangleF = New RectangleF(rfB.X, rfB.Y, rfB.Width + rfB.X, MyBase.Height - rfB.Y)
                        MyDrawPathGradient(e.Graphics, rfc, psB, ptns.BorderColorC, ptns.BorderColorD)
                    End If
                    psB.Dispose()
            End Select

            Dim rt As New RectangleF

            ' Text is placed from the shape rectangle rf, 2 pixels in on each side, rather than
            ' from border and mark offsets.
            rt.X = rf.X + 2.0!
            rt.Y = 1.0!
            rt.Width = rf.Width - 4.0!
            rt.Height = MyBase.Height

            MyDrawString(e.Graphics, rt, ptns.ForeColorA)

        End Sub

        Private Sub DoPaintRoundRect(e As System.Windows.Forms.PaintEventArgs)
            If MyBase.Height <= 10 _
                OrElse MyBase.Width <= 10 Then
                Return
            End If

            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

            'パターン色を設定
            Dim ptns As New MyPaintWorks(Me)
            Dim rf = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, PatternBorderSizeA)

            Select Case GetFillMode()
                Case LabelFillModeList.Normal

                    If Not Me.Enabled Then
                        ptns.BackColorA = Color.Silver
                        ptns.BorderColorA = Color.Gray
                        ptns.ForeColorA = Color.Gray
                    End If

                    ' Twice PatternCornerSizeA is passed to every rounded-rectangle path call, so
                    ' the default 4 arrives as 8.
                    Dim ps = SharedGraphics.CreatePathRoundRect(rf, PatternCornerSizeA * 2.0!)

                    Using b As New SolidBrush(ptns.BackColorA)
                        e.Graphics.FillPath(b, ps)
                    End Using
                    If PatternBorderSizeA - 1 >= 0 Then
                        Using p As New Pen(ptns.BorderColorA, PatternBorderSizeA)
                            e.Graphics.DrawPath(p, ps)
                        End Using
                    End If
                    ps.Dispose()

                Case LabelFillModeList.WebGradation
                    '上半分の領域で塗りつぶし
                    Dim rfA As RectangleF = New RectangleF(rf.X, rf.Y, rf.Width, rf.Height / 2.0!)
                    Dim psA = SharedGraphics.CreatePathRoundRectForTop(rfA, True, PatternCornerSizeA * 2.0!)

                    MyFillPathGradient(e.Graphics, psA, ptns.BackColorA, ptns.BackColorB)

                    '枠線
                    psA.Dispose()
                    psA = SharedGraphics.CreatePathRoundRectForTop(rfA, False, PatternCornerSizeA * 2.0!)
                    If PatternBorderSizeA - 1 >= 0 Then
                        Dim rft As RectangleF = New RectangleF(0, 0, rfA.Width + rfA.X, rfA.Height + rfA.Y)
                        MyDrawPathGradient(e.Graphics, rft, psA, ptns.BorderColorA, ptns.BorderColorB)
                    End If

                    '下半分の領域で塗りつぶし
                    Dim rfB As RectangleF = New RectangleF(rf.X, rfA.Height, rf.Width, rf.Height - rfA.Height)
                    '0.5以下の場合の輪郭線誤差対応
                    If PatternBorderSizeA = 1.0 Then
                        rfB.Y = rfB.Y - 1
                        rfB.Height = rfB.Height + 1
                    End If

                    psA.Dispose()
                    Dim psB = SharedGraphics.CreatePathRoundRectForBottom(rfB, True, PatternCornerSizeA * 2.0!)
                    MyFillPathGradient(e.Graphics, psB, ptns.BackColorC, ptns.BackColorD)

                    psB.Dispose()
                    psB = SharedGraphics.CreatePathRoundRectForBottom(rfB, False, PatternCornerSizeA * 2.0!)
                    If PatternBorderSizeA - 1 >= 0 Then
                        Dim rfc As RectangleF = New RectangleF(rfB.X, rfB.Y, rfB.Width + rfB.X, MyBase.Height - rfB.Y)
                        MyDrawPathGradient(e.Graphics, rfc, psB, ptns.BorderColorC, ptns.BorderColorD)
                    End If
                    psB.Dispose()
            End Select

            Dim rt As New RectangleF

            ' Same text box as the bevel style, 2 pixels inside rf on each side.
            rt.X = rf.X + 2.0!
            rt.Y = 1.0!
            rt.Width = rf.Width - 4.0!
            rt.Height = MyBase.Height

            MyDrawString(e.Graphics, rt, ptns.ForeColorA)


        End Sub

        'メソッド関係
        Private Sub MyRefresh()
            ' In the designer every change repaints. At run time, changes made before the first
            ' ParentChanged are skipped, and after that each setter call repaints at once, because
            ' Refresh invalidates and then paints synchronously.
            If Not Me.DesignMode _
                AndAlso Not _isInitComplete Then
                Exit Sub
            End If
            Me.Refresh()
        End Sub

#End Region


    End Class

End Namespace
