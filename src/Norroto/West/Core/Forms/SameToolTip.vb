' Draws a speech-balloon popup beside a control on a borderless helper form that is owned by a
' given form. ShowInit builds that helper form and parks it off-screen; until it runs,
' `_ownerForm` is Nothing, so PopupHide and painting do nothing. Each paint measures `_drawText`
' and asks GetPopupBaseInfo for a rectangle, arrow side and arrow offset, trying other alignments
' when the preferred one leaves the owner's bounds. CreateBallonPath then outlines the balloon,
' which is filled, bordered, shadowed and used as the window region. The appearance fields, the
' stored control position and size, and `_isShowPopup` are shared state read during paint; owner
' moves and resizes call ShowPopup again with the last text, control and cell.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 標準ToolTipライクのポップアップが表示出来るクラス
    ''' [ShowInit]メソッドで初期化されます
    ''' </summary>
    <ToolboxBitmap(GetType(ToolTip))> _
    Partial Public Class SameToolTip
        Inherits Component

#Region "*定数* - スーパークラスに係わる"

        ''' <summary>
        ''' Added to the measured text width and height in GetPopupBaseInfo; the text is drawn 10 px
        ''' in from the body's edge, so this gives 10 px of padding on each side.
        ''' </summary>
        Private Const DRAW_AREA_MARGIN As Integer = 20
        ''' <summary>
        ''' Part of the default arrow offset (CornerSize + ArrowWidth \ 2 + this) and of the minimum
        ''' body size, so the arrow's base clears the rounded corner.
        ''' </summary>
        Private Const DRAW_ARROW_MARGIN As Integer = 5
        ''' <summary>
        ''' The shadow is the balloon shifted this many pixels right and down; the form's bounds are
        ''' grown by it, and balloons placed left of or above the control are pulled back by it.
        ''' </summary>
        Private Const DRAW_SHADOW_POS As Integer = 4

#End Region

#Region "*列挙型* - スーパークラスに係わる"

        ''' <summary>
        ''' The first word names the side of the control the balloon sits on and the second its
        ''' alignment along that side; values 6 and up are the left/right group (tested with `&gt;=
        ''' LeftTop`), and the fallback search tries alignments in this numeric order.
        ''' </summary>
        Public Enum ShowAlignList As Integer
            TopLeft = 0
            TopMiddle = 1
            TopRight = 2
            BottomLeft = 3
            BottomMiddle = 4
            BottomRight = 5
            LeftTop = 6
            LeftMiddle = 7
            LeftBottom = 8
            RightTop = 9
            RightMiddle = 10
            RightBottom = 11
        End Enum

#End Region

#Region "*共有変数 - プロパティーの格納に使用している"

        ''' <summary>
        ''' Preferred placement only; GetPopupBaseInfo may use another alignment when this one does
        ''' not fit inside the owner form.
        ''' </summary>
        Private _showAlign As ShowAlignList 'PROPERTY_[ShowAlign]

        ''' <summary>
        ''' Used both as the diameter of each corner arc and as the corner square size when corners
        ''' are straight.
        ''' </summary>
        Private _cornerSize As Integer 'PROPERTY_[CornerSize]
        Private _isCornerArc As Boolean 'PROPERTY_[IsCornerArc]
        ''' <summary>
        ''' How far the arrow tip sticks out; the balloon rectangle grows by this along the arrow's
        ''' axis.
        ''' </summary>
        Private _arrowHeight As Integer 'PROPERTY_[ArrowHeight]
        Private _arrowWidth As Integer 'PROPERTY_[ArrowWidth]
        Private _borderColor As Color 'PROPERTY_[BorderColor]
        Private _borderSize As Integer 'PROPERTY_[BorderSize]
        Private _backColor As Color 'PROPERTY_[BackColor]
        Private _foreColor As Color 'PROPERTY_[ForeColor]
        ''' <summary>
        ''' Copied to the popup form only inside ShowInit.
        ''' </summary>
        Private _opacity As Double 'PROPERTY_[Opacity]

#End Region

#Region "*共有変数 - データ格納に使用している"

        ''' <summary>
        ''' 新たに出力するFormです
        ''' </summary>
        Private WithEvents _popupForm As Form
        ''' <summary>
        ''' 出力するFormの元となったFormです
        ''' </summary>
        Private WithEvents _ownerForm As Form
        ''' <summary>
        ''' 表示させる文字列です
        ''' </summary>
        Private _drawText As String
        ''' <summary>
        ''' 表示元のコントロールの座標です
        ''' </summary>
        Private _drawControlPos As Point
        ''' <summary>
        ''' 表示元のコントロールのサイズです
        ''' </summary>
        Private _drawControlSize As Size
        ''' <summary>
        ''' Set False by PopupHide; while False, painting draws nothing and owner move/resize events
        ''' do not re-show the popup.
        ''' </summary>
        Private _isShowPopup As Boolean
        ''' <summary>
        ''' 最後に表示元となったコントロール
        ''' </summary>
        Private _trgControl As Control
        ''' <summary>
        ''' 最後に表示元となったセル
        ''' </summary>
        Private _trgCell As DataGridViewCell

#End Region

#Region ""

        ''' <summary>
        ''' Read only when GetPopupBaseInfo runs during paint, so a change shows on the next paint.
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(GetType(ShowAlignList), "BottomLeft")> _
        <Category("Extend - 表示")> _
        <Description("ツールヒント表示位置を設定します")> _
        Public Property ShowAlign() As ShowAlignList
            Get
                Return _showAlign
            End Get
            Set(ByVal value As ShowAlignList)
                _showAlign = value
            End Set
        End Property

        ''' <summary>
        ''' With the default arrow width of 10, a corner size of 15 sets the minimum body size to
        ''' 15*2 + 5 + 10 = 45.
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(15)> _
        <Category("Extend - 表示")> _
        <Description("四隅の丸み幅を設定します")> _
        Public Property CornerSize() As Integer
            Get
                Return _cornerSize
            End Get
            Set(ByVal value As Integer)
                _cornerSize = value
            End Set
        End Property

        ''' <summary>
        ''' When False, CreateBallonPath adds zero-length lines at the corner points instead of
        ''' arcs, which gives sharp corners.
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(False)> _
        <Category("Extend - 表示")> _
        <Description("四隅を丸くする場合はTrueを設定します")> _
        Public Property IsCornerArc() As Boolean
            Get
                Return _isCornerArc
            End Get
            Set(ByVal value As Boolean)
                _isCornerArc = value
            End Set
        End Property

        ''' <summary>
        ''' Also shifts the text right (arrow on the left) or down (arrow on top) by the same
        ''' amount.
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(10)> _
        <Category("Extend - 表示")> _
        <Description("吹き出し矢印の長さを設定します")> _
        Public Property ArrowHeight() As Integer
            Get
                Return _arrowHeight
            End Get
            Set(ByVal value As Integer)
                _arrowHeight = value
            End Set
        End Property

        ''' <summary>
        ''' The arrow's base runs from ArrowWidth before the arrow position to ArrowWidth after it,
        ''' so the base is twice this value.
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(10)> _
        <Category("Extend - 表示")> _
        <Description("吹き出し矢印の幅を設定します")> _
        Public Property ArrowWidth() As Integer
            Get
                Return _arrowWidth
            End Get
            Set(ByVal value As Integer)
                _arrowWidth = value
            End Set
        End Property

        <Browsable(True)> _
        <DefaultValue(GetType(Color), "Maroon")> _
        <Category("Extend - 表示")> _
        <Description("線の色を設定します")> _
        Public Property BorderColor() As Color
            Get
                Return _borderColor
            End Get
            Set(ByVal value As Color)
                _borderColor = value
            End Set
        End Property

        ''' <summary>
        ''' Used as the pen width with inset alignment, so the stroke grows inward from the outline.
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(2)> _
        <Category("Extend - 表示")> _
        <Description("線の幅を設定します")> _
        Public Property BorderSize() As Integer
            Get
                Return _borderSize
            End Get
            Set(ByVal value As Integer)
                _borderSize = value
            End Set
        End Property

        ''' <summary>
        ''' Fill colour of the balloon body; the shadow is always silver.
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(GetType(Color), "LavenderBlush")> _
        <Category("Extend - 表示")> _
        <Description("背景色を設定します")> _
        Public Property BackColor() As Color
            Get
                Return _backColor
            End Get
            Set(ByVal value As Color)
                _backColor = value
            End Set
        End Property

        <Browsable(True)> _
        <DefaultValue(GetType(Color), "Maroon")> _
        <Category("Extend - 表示")> _
        <Description("文字色を設定します")> _
        Public Property ForeColor() As Color
            Get
                Return _foreColor
            End Get
            Set(ByVal value As Color)
                _foreColor = value
            End Set
        End Property

        ''' <summary>
        ''' Only applied when ShowInit creates the popup form, so setting it later does not change a
        ''' form that already exists.
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(0.9)> _
        <Category("Extend - 表示")> _
        <Description("背景の透過率を設定します。[ ShowInitメソッド ]で初期化時に設定されます")> _
        Public Property Opacity() As Double
            Get
                Return _opacity
            End Get
            Set(ByVal value As Double)
                _opacity = value
            End Set
        End Property

        ''' <summary>
        ''' Creates a 1000x1000 borderless form and shows it off-screen, owned by `owner`, so later
        ''' showing is done by moving and resizing it.
        ''' </summary>
        Public Sub ShowInit(ByVal owner As Form)
            _popupForm = New Form
            _popupForm.ControlBox = False
            _popupForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            _popupForm.Width = 1000
            _popupForm.Height = 1000
            _popupForm.StartPosition = FormStartPosition.Manual
            ' Left = -(1000 + 200) = -1200, so the right edge sits at -200, well off any screen.
            _popupForm.Left = (_popupForm.Width + 200) * -1
            _popupForm.Top = (_popupForm.Height + 200) * -1
            _popupForm.Opacity = _opacity
            _popupForm.ShowInTaskbar = False
            ' Showing with an owner keeps the popup tied to the owner form.
            _popupForm.Show(owner)
            _ownerForm = owner
            ' Showing the new form activates it, so focus is handed back to the owner.
            owner.Activate()
        End Sub

        Public Sub ShowPopup(ByVal text As String, ByVal ctl As Control)
            ' The control-only overload passes Nothing for the cell.
            ShowPopup(text, ctl, Nothing)
        End Sub

        Public Sub PopupHide()
            ' Before ShowInit there is no popup form to move, so this returns early.
            If _ownerForm Is Nothing = True Then
                Exit Sub
            End If
            ' Uses the current size, which paint has set to the balloon size plus shadow; a 120 px
            ' wide balloon form moves to Left = -(124 + 200) = -324.
            _popupForm.Left = (_popupForm.Width + 200) * -1
            _popupForm.Top = (_popupForm.Height + 200) * -1
            _ownerForm.Activate()
            ' Clearing the flag makes later paints return at once and stops the owner's
            ' Move/Resize from re-showing the popup.
            _isShowPopup = False
        End Sub

        Private Sub SameToolTip_Disposed(ByVal sender As Object, _
                                                ByVal e As System.EventArgs)
            ' Cleared first so any paint raised while the form closes exits at its first guard.
            _ownerForm = Nothing
            If _popupForm Is Nothing = True Then
                Exit Sub
            End If
            ' Close then Dispose releases the helper form and its window.
            _popupForm.Close()
            _popupForm.Dispose()
        End Sub

        Private Sub _popupForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _popupForm.Paint
            ' A hidden balloon is neither painted nor moved back.
            If _ownerForm Is Nothing = True OrElse _isShowPopup = False Then Exit Sub
            ' Null or empty text leaves the form unpainted and its bounds and region unchanged.
            If _drawText Is Nothing = True Then Exit Sub
            If _drawText.Length = 0 Then Exit Sub
            Dim drawAreaSize As SizeF = New SizeF
            'テキストを描画するのに必要なサイズを取得する
            Using measureFont As Font = CreateDrawTextFont()
                ' Measured with the same font that is used to draw the text, so the balloon fits
                ' the drawn string.
                drawAreaSize = e.Graphics.MeasureString(_drawText, measureFont)
            End Using
            Dim rect As Rectangle = New Rectangle()
            Dim mode As Integer = 0
            Dim arrowPos As Integer = 0
            ' Returns the form rectangle, the arrow side (0 left, 1 top, 2 right, 3 bottom) and
            ' the arrow's offset along that side.
            GetPopupBaseInfo(drawAreaSize, rect, mode, arrowPos)
            ' The bounds are set on every paint: the form covers the balloon and its shadow, and
            ' its Region trims it to their shape (Mono gives a window no shape).
            With _popupForm
                'FORMの位置を調整する
                .Bounds = New Rectangle(rect.X, rect.Y, rect.Width + DRAW_SHADOW_POS, rect.Height + DRAW_SHADOW_POS)
                '枠部の影を描く為のBaloonを作成する
                Dim sdwBalloonPath As GraphicsPath = _
                    CreateBallonPath(rect.Width, rect.Height, mode, arrowPos, DRAW_SHADOW_POS, DRAW_SHADOW_POS)
                ' The shadow path is offset by the shadow distance on both axes and filled first,
                ' so the balloon painted next covers it except for a 4 px strip on the right and
                ' bottom.
                Using sdwRegion As New Region(sdwBalloonPath)
                    e.Graphics.FillRegion(Brushes.Silver, sdwRegion)
                End Using
                '影を描いたのと同じ座標の枠付のBaloonを作成する
                Dim borcolBalloonPath As GraphicsPath = _
                    CreateBallonPath(rect.Width, rect.Height, mode, arrowPos, 0, 0)
                ' The same outline at offset 0,0 is filled with the back colour over the shadow.
                Using borderRegion As New Region(borcolBalloonPath)
                    Using fillBrush As New SolidBrush(Me.BackColor)
                        e.Graphics.FillRegion(fillBrush, borderRegion)
                    End Using
                End Using
                Using borderPen As New Pen(_borderColor, CType(_borderSize, Single))
                    ' Inset keeps the whole stroke inside the balloon outline, so the window
                    ' region does not cut it off.
                    borderPen.Alignment = System.Drawing.Drawing2D.PenAlignment.Inset
                    e.Graphics.DrawPath(borderPen, borcolBalloonPath)
                End Using
                Using _font As Font = CreateDrawTextFont()
                    Using _brush As New SolidBrush(Me.ForeColor)
                        '吹き出し部をよけて文字を表示する座標を取得
                        Dim drawTextPosX As Integer = 10
                        Dim drawTextPosY As Integer = 10
                        ' Only arrows on the left (mode 0) or top (mode 1) lie before the text;
                        ' arrows on the right or bottom need no shift.
                        If mode = 0 Then drawTextPosX += _arrowHeight
                        If mode = 1 Then drawTextPosY += _arrowHeight
                        e.Graphics.DrawString(_drawText, _font, _brush, drawTextPosX, drawTextPosY)
                    End Using
                End Using

                '正しいリージョンを取得してセットする
                ' The form keeps using its region (Mono paints through it), so the region set here
                ' is disposed only when the next one replaces it.
                Dim popupRegion As New Region(borcolBalloonPath)
                ' The previous region is held so it can be disposed once the new one is in place.
                Dim oldRegion As Region = _popupForm.Region
                Using sdwRegion As New Region(sdwBalloonPath)
                    ' The window region is the balloon united with its shadow, so the shadow
                    ' stays visible and every other pixel of the form is excluded from the window.
                    popupRegion.Union(sdwRegion)
                    _popupForm.Region = popupRegion
                End Using
                ' Disposing only after the replacement leaves the form a live region at every
                ' moment.
                If oldRegion IsNot Nothing Then oldRegion.Dispose()
            End With
        End Sub

        ''' <summary>
        ''' Popup Formをクリックした時に閉じる
        ''' </summary>
        Private Sub _popupForm_Click(ByVal sender As Object, _
                                                  ByVal e As System.EventArgs) _
                                                  Handles _popupForm.Click
            ' Clicking anywhere on the balloon hides it the same way PopupHide does.
            PopupHide()
        End Sub

        ''' <summary>
        ''' 描画にするBaloonのグラフィックパスを作成する
        ''' </summary>
        ''' <param name="btype">吹き出し部の場所</param>
        ''' <param name="bpos">吹き出し部の座標</param>
        Private Function CreateBallonPath(ByVal width As Integer, ByVal height As Integer, ByVal btype As Integer, ByVal bpos As Integer, ByVal addX As Integer, ByVal addY As Integer) As GraphicsPath
            ' Traces the outline clockwise: top-left corner, top arrow (btype 1), top-right
            ' corner, right arrow (btype 2), bottom-right corner, bottom arrow (btype 3),
            ' bottom-left corner, left arrow (btype 0). `width` and `height` include the arrow
            ' length, and addX/addY move the whole shape, which is how the shadow copy is made.
            Dim path As New GraphicsPath
            Dim _x As Integer = 0
            Dim _y As Integer = 0
            path.StartFigure()
            ' With the arrow on the left or top, the body starts ArrowHeight in from that edge so
            ' the tip lands at 0.
            If btype = 0 Then _x = _arrowHeight
            If btype = 1 Then _y = _arrowHeight
            If Me.IsCornerArc = True Then
                path.AddArc(New Rectangle(_x + addX, _y + addY, _cornerSize, _cornerSize), 180, 90)
            Else
                ' A zero-length segment at the exact corner point makes the next edge meet it at a
                ' sharp angle.
                path.AddLine(_x + addX, _y + addY, _x + addX, _y + addY)
            End If
            If btype = 1 Then
                ' Top arrow: from the base's left end up to the tip at y = 0, then down to the
                ' base's right end; with bpos 30, ArrowWidth 10 and ArrowHeight 10 the points are
                ' (20,10), (30,0), (40,10).
                path.AddLine(bpos - _arrowWidth + addX, _y + addY, bpos + addX, _y - _arrowHeight + addY)
                path.AddLine(bpos + addX, _y - _arrowHeight + addY, bpos + _arrowWidth + addX, _y + addY)
            End If
            ' Moves to the left edge of the top-right corner square. For btype 0 the ArrowHeight
            ' added at the start is removed again, so the right edge stays at `width`; for btype 2
            ' it leaves room for the arrow. Example for btype 2 with width 100, corner 15 and
            ' arrow 10: x = 75, body edge 90, tip 100.
            _x += width - _cornerSize
            If btype = 0 OrElse btype = 2 Then
                _x -= _arrowHeight
            End If
            If Me.IsCornerArc = True Then
                path.AddArc(New Rectangle(_x + addX, _y + addY, _cornerSize, _cornerSize), -90, 90)
            Else
                ' Straight corner point at the body's right edge, the far side of the corner
                ' square.
                path.AddLine(_x + addX + _cornerSize, _y + addY, _x + addX + _cornerSize, _y + addY)
            End If
            If btype = 2 Then
                ' Right arrow: from the body edge out to the tip ArrowHeight beyond it and back,
                ' centred on bpos vertically.
                path.AddLine(_x + _cornerSize + addX, bpos - _arrowWidth + addY, _x + _cornerSize + _arrowHeight + addX, bpos + addY)
                path.AddLine(_x + _cornerSize + _arrowHeight + addX, bpos + addY, _x + _cornerSize + addX, bpos + _arrowWidth + addY)
            End If
            ' Same idea vertically: for btype 1 the top offset is undone; for btype 3 the bottom
            ' edge stops ArrowHeight short so the arrow tip reaches `height`.
            _y += height - _cornerSize
            If btype = 1 OrElse btype = 3 Then
                _y -= _arrowHeight
            End If
            If Me.IsCornerArc = True Then
                path.AddArc(New Rectangle(_x + addX, _y + addY, _cornerSize, _cornerSize), 0, 90)
            Else
                path.AddLine(_x + addX + _cornerSize, _y + addY + _cornerSize, _x + addX + _cornerSize, _y + addY + _cornerSize)
            End If
            If btype = 3 Then
                ' Bottom arrow runs right to left because the outline is going clockwise along the
                ' bottom edge.
                path.AddLine(bpos + _arrowWidth + addX, _y + _cornerSize + addY, bpos + addX, _y + _cornerSize + _arrowHeight + addY)
                path.AddLine(bpos + addX, _y + _cornerSize + _arrowHeight + addY, bpos - _arrowWidth + addX, _y + _cornerSize + addY)
            End If
            ' Returns to the left side; with a left arrow the body edge is at ArrowHeight, not 0.
            _x = 0
            If btype = 0 Then _x = _arrowHeight
            If Me.IsCornerArc = True Then
                path.AddArc(New Rectangle(_x + addX, _y + addY, _cornerSize, _cornerSize), 90, 90)
            Else
                path.AddLine(_x + addX, _y + addY + _cornerSize, _x + addX, _y + addY + _cornerSize)
            End If
            If btype = 0 Then
                ' Left arrow tip sits at x = 0 (plus the shadow offset), and the base lies on the
                ' body's left edge.
                path.AddLine(_x + addX, bpos + _arrowWidth + addY, 0 + addX, bpos + addY)
                path.AddLine(0 + addX, bpos + addY, _x + addX, bpos - _arrowWidth + addY)
            End If
            ' Closing joins the last point back to the first corner, which completes the left
            ' edge.
            path.CloseFigure()
            CreateBallonPath = path
        End Function

        ''' <summary>
        ''' Walks up the Parent chain, adding each control's Left/Top to `pos` by reference. For a
        ''' Form it also adds the client-area inset: PointToClient of the form's own window position
        ''' gives the negative border/title offset, which is negated. Example: a form at (100,100)
        ''' with a (-8,-31) client offset and a control at (10,20) adds up to (118,151) from a zero
        ''' start.
        ''' </summary>
        Private Sub CreatePointToFrom(ByRef ctl As Control, ByRef pos As Point)
            If ctl Is Nothing = True Then Exit Sub
            If TypeOf ctl Is Form Then
                Dim fForm As Control = ctl
                Dim clientPos As Point = fForm.PointToClient(ctl.Bounds.Location)
                pos = Point.Add(pos, New Size(clientPos.X * -1, clientPos.Y * -1))
            End If
            pos = Point.Add(pos, New Size(ctl.Left, ctl.Top))
            CreatePointToFrom(ctl.Parent, pos)
        End Sub

        ''' <summary>
        ''' Returns a new fixed 9-point font on every call; both callers wrap it in Using, so each
        ''' caller owns and disposes its font.
        ''' </summary>
        Private Function CreateDrawTextFont() As Font
            Dim retFont As New Font("ＭＳ ゴシック", 9.0)
            Return retFont
        End Function

        ''' <summary>
        ''' 出力するポップアップリスト基本情報を取得します
        ''' </summary>
        ''' <param name="resultDrawRect">[_popupForm]の座標とサイズが取得できます</param>
        ''' <param name="resultMode">吹き出し矢印の方向が取得できます</param>
        ''' <param name="resultArrowPos">吹き出し矢印の座標が取得できます</param>
        Private Sub GetPopupBaseInfo(ByVal drawAreaSize As SizeF, _
                                     ByRef resultDrawRect As Rectangle, _
                                     ByRef resultMode As Integer, _
                                     ByRef resultArrowPos As Integer)
            'プロパティーの値が格納されている情報を取得する
            Dim IsRectInFrameRect As Func(Of Rectangle, Boolean) = Function(rect)
                                                                       ' True only when the rectangle lies wholly within
                                                                       ' the owner form's Left/Top/Right/Bottom; all four
                                                                       ' comparisons are always evaluated because `And`
                                                                       ' does not short-circuit.
                                                                       If rect.X >= _ownerForm.Left And _
                                                                           rect.Y >= _ownerForm.Top And _
                                                                           rect.Bottom <= _ownerForm.Bottom And _
                                                                           rect.Right <= _ownerForm.Right Then
                                                                           Return True
                                                                       End If
                                                                       Return False
                                                                   End Function
            Dim drawRect As New Rectangle
            Dim mode As Integer = 0
            Dim arrowPos As Integer = 0
            ' The preferred alignment's result is stored first, so it is what comes back when no
            ' alignment fits.
            GetPopupBaseInfo(_showAlign, drawAreaSize, drawRect, mode, arrowPos)
            resultDrawRect = drawRect
            resultMode = mode
            resultArrowPos = arrowPos
            'プロパティーの値に該当する情報が枠外だった場合
            If IsRectInFrameRect(drawRect) = False Then
                '取得出来た　OR　表示出来る場所が見つかるまで繰り返し
                For Each aAlign In System.Enum.GetValues(GetType(ShowAlignList))
                    ' The loop variable is an Object boxed from Enum.GetValues, so it is cast back
                    ' to compare and pass on.
                    Dim srcAlign As ShowAlignList = CType(aAlign, ShowAlignList)
                    'プロパティーの値と比較する
                    If srcAlign <> _showAlign Then
                        '全ての情報を取得する
                        GetPopupBaseInfo(srcAlign, drawAreaSize, drawRect, mode, arrowPos)
                        '枠内に該当する情報が見つかった場合、その情報を返す
                        If IsRectInFrameRect(drawRect) = True Then
                            ' The first fitting alternative replaces the preferred result, and the
                            ' search ends.
                            resultDrawRect = drawRect
                            resultMode = mode
                            resultArrowPos = arrowPos
                            Exit Sub
                        End If
                    End If
                Next
            End If
        End Sub

        '************************************************
        Private Sub GetPopupBaseInfo(ByVal align As ShowAlignList, _
                                                ByVal drawAreaSize As SizeF, _
                                                ByRef resultDrawRect As Rectangle, _
                                                ByRef resultMode As Integer, _
                                                ByRef resultArrowPos As Integer)
            ' Convert.ToInt32 rounds the measured size to the nearest integer before the margin is
            ' added; a measured 80.4 x 12.3 becomes a 100 x 32 area.
            Dim drawAreaWidth As Integer = Convert.ToInt32(drawAreaSize.Width) + DRAW_AREA_MARGIN
            Dim drawAreaHeight As Integer = Convert.ToInt32(drawAreaSize.Height) + DRAW_AREA_MARGIN
            '吹き出し矢印が出ていない場所
            Dim mode As Integer = 0
            '吹き出し矢印座標に設定されているデフォルト値取得
            Dim arrowPos As Integer = _cornerSize + (_arrowWidth \ 2) + DRAW_ARROW_MARGIN
            '領域の元になるコントロール原点
            Dim drawRectSrcPos As New Point
            ' Smallest side that still holds two corners, the arrow margin and the arrow's base;
            ' with corner 15 and arrow width 10 it is 45.
            Dim drawAreaMinSize As Integer = (_cornerSize * 2) + DRAW_ARROW_MARGIN + _arrowWidth
            ' `mode` is still 0 here, so the width is always raised to at least the minimum.
            If mode = 0 OrElse mode = 2 Then
                If drawAreaWidth < drawAreaMinSize Then
                    drawAreaWidth = drawAreaMinSize
                End If
            End If
            ' An arrow on the left or right (modes 0 and 2, set below) sits along the height.
            If align >= ShowAlignList.LeftTop Then
                ' Only the left/right alignments (arrow along the height) raise the height to the
                ' minimum.
                If drawAreaHeight < drawAreaMinSize Then
                    drawAreaHeight = drawAreaMinSize
                End If
            End If
            ' Each case sets the arrow side, adds ArrowHeight to the matching dimension, sets the
            ' arrow offset and places the origin so the arrow tip touches the control's edge.
            Select Case align
                'Top Left
                Case ShowAlignList.TopLeft
                    ' Mode 3 puts the arrow on the bottom; the balloon sits above the control, and
                    ' its bottom (the tip) meets the control's top.
                    mode = 3
                    drawAreaHeight += _arrowHeight
                    drawRectSrcPos = New Point(_drawControlPos.X, _
                                               _drawControlPos.Y - drawAreaHeight)
                    'Top Middle
                Case ShowAlignList.TopMiddle
                    mode = 3
                    drawAreaHeight += _arrowHeight
                    ' The arrow sits at the centre of the balloon width, for example 50 for a
                    ' width of 100.
                    arrowPos = (drawAreaWidth \ 2)
                    ' Centres the balloon over the control: the control's centre X minus half the
                    ' balloon width.
                    drawRectSrcPos = New Point(_drawControlPos.X + (_drawControlSize.Width \ 2) - (drawAreaWidth \ 2), _
                                               _drawControlPos.Y - drawAreaHeight)
                    'Top Right
                Case ShowAlignList.TopRight
                    mode = 3
                    drawAreaHeight += _arrowHeight
                    ' The default offset is mirrored from the right edge: width 100 with offset 15
                    ' + 5 + 5 = 25 gives 75.
                    arrowPos = (drawAreaWidth - arrowPos)
                    ' Lines up the balloon's right edge with the control's right edge.
                    drawRectSrcPos = New Point(_drawControlPos.X - drawAreaWidth + _drawControlSize.Width, _
                                               _drawControlPos.Y - drawAreaHeight)
                    'Bottom Left
                Case ShowAlignList.BottomLeft
                    ' Mode 1 puts the arrow on top; the balloon starts at the control's bottom
                    ' edge.
                    mode = 1
                    drawAreaHeight += _arrowHeight
                    drawRectSrcPos = New Point(_drawControlPos.X, _
                                               _drawControlPos.Y + _drawControlSize.Height)
                    'Bottom Middle
                Case ShowAlignList.BottomMiddle
                    mode = 1
                    drawAreaHeight += _arrowHeight
                    arrowPos = (drawAreaWidth \ 2)
                    drawRectSrcPos = New Point(_drawControlPos.X + (_drawControlSize.Width \ 2) - (drawAreaWidth \ 2), _
                                               _drawControlPos.Y + _drawControlSize.Height)
                    'Bottom Right
                Case ShowAlignList.BottomRight
                    mode = 1
                    drawAreaHeight += _arrowHeight
                    arrowPos = (drawAreaWidth - arrowPos)
                    drawRectSrcPos = New Point(_drawControlPos.X - drawAreaWidth + _drawControlSize.Width, _
                                               _drawControlPos.Y + _drawControlSize.Height)
                    'Left Top
                Case ShowAlignList.LeftTop
                    ' Mode 2 puts the arrow on the right; the balloon sits left of the control,
                    ' with its right edge (the tip) on the control's left.
                    mode = 2
                    drawAreaWidth += _arrowHeight
                    drawRectSrcPos = New Point(_drawControlPos.X - drawAreaWidth, _
                                               _drawControlPos.Y + (_drawControlSize.Height \ 2) - arrowPos)
                    'Left Middle
                Case ShowAlignList.LeftMiddle
                    mode = 2
                    drawAreaWidth += _arrowHeight
                    ' The arrow sits at the vertical middle of the balloon.
                    arrowPos = (drawAreaHeight \ 2)
                    drawRectSrcPos = New Point(_drawControlPos.X - drawAreaWidth, _
                                               _drawControlPos.Y + (_drawControlSize.Height \ 2) - (drawAreaHeight \ 2))
                    'Left Bottom
                Case ShowAlignList.LeftBottom
                    mode = 2
                    drawAreaWidth += _arrowHeight
                    ' The default offset is measured up from the bottom edge.
                    arrowPos = (drawAreaHeight - arrowPos)
                    ' Places the balloon so its arrow offset lines up with the control's vertical
                    ' centre.
                    drawRectSrcPos = New Point(_drawControlPos.X - drawAreaWidth, _
                                               _drawControlPos.Y + (_drawControlSize.Height \ 2) - arrowPos)
                    'Right Top
                Case ShowAlignList.RightTop
                    ' Mode 0 puts the arrow on the left; the balloon starts at the control's right
                    ' edge.
                    mode = 0
                    drawAreaWidth += _arrowHeight
                    drawRectSrcPos = New Point(_drawControlPos.X + _drawControlSize.Width, _
                                               _drawControlPos.Y + (_drawControlSize.Height \ 2) - arrowPos)
                    'Right Middle
                Case ShowAlignList.RightMiddle
                    mode = 0
                    drawAreaWidth += _arrowHeight
                    ' Vertical middle, as for LeftMiddle; the origin below centres the balloon on
                    ' the control.
                    arrowPos = (drawAreaHeight \ 2)
                    drawRectSrcPos = New Point(_drawControlPos.X + _drawControlSize.Width, _
                                               _drawControlPos.Y + (_drawControlSize.Height \ 2) - (drawAreaHeight \ 2))
                    'Right Bottom
                Case ShowAlignList.RightBottom
                    mode = 0
                    drawAreaWidth += _arrowHeight
                    ' Mirrored from the bottom, as for LeftBottom.
                    arrowPos = (drawAreaHeight - arrowPos)
                    drawRectSrcPos = New Point(_drawControlPos.X + _drawControlSize.Width, _
                                               _drawControlPos.Y + (_drawControlSize.Height \ 2) - arrowPos)
            End Select
            '取得情報をフォーム出力時の調整
            If mode = 2 Then
                ' The form is 4 px wider than the balloon for the shadow, so a balloon left of the
                ' control moves 4 px left to keep the form's right edge on the control.
                drawRectSrcPos = New Point(drawRectSrcPos.X - DRAW_SHADOW_POS, drawRectSrcPos.Y)
            End If
            If mode = 3 Then
                ' Likewise a balloon above the control moves up 4 px so the shadow strip ends at
                ' the control's top.
                drawRectSrcPos = New Point(drawRectSrcPos.X, drawRectSrcPos.Y - DRAW_SHADOW_POS)
            End If
            '取得情報をリターン値に格納
            resultDrawRect.X = drawRectSrcPos.X
            ' Only the fields are assigned, which fills the caller's Rectangle passed by
            ' reference.
            resultDrawRect.Y = drawRectSrcPos.Y
            resultDrawRect.Width = drawAreaWidth
            resultDrawRect.Height = drawAreaHeight
            resultMode = mode
            ' The arrow offset is along the top or bottom edge for modes 1 and 3 and along the
            ' left or right edge for modes 0 and 2.
            resultArrowPos = arrowPos
        End Sub
        '************************************************

        Private Sub OwnerFormMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ownerForm.Move
            ' A hidden popup stays hidden; a shown one is placed again so it follows the owner
            ' form.
            If _isShowPopup = False Then Exit Sub
            ShowPopup(_drawText, _trgControl, _trgCell)
        End Sub

        Private Sub OwnerFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ownerForm.Resize
            ' Same as a move: the owner's new bounds can change which alignment fits, so the popup
            ' is shown again.
            If _isShowPopup = False Then Exit Sub
            ShowPopup(_drawText, _trgControl, _trgCell)
        End Sub

#End Region

    End Class
End Namespace
