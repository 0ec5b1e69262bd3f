Imports System.Drawing.Drawing2D

Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' ラベルの図形を描くパスを作る共通処理です。
    ''' ForTopは上半分の領域(下の辺は直線)、ForBottomは下半分の領域(上の辺は直線)の図形で、
    ''' isFill=Trueは塗りつぶし用の閉じたパス、Falseは半分同士の境目の辺を含まない枠線用のパスです。
    ''' </summary>
    Public Class SharedGraphics

        ''' <summary>
        ''' Which straight edge an outline path leaves out: None closes the figure, Bottom omits the
        ''' bottom edge for a top half, Top omits the top edge for a bottom half.
        ''' </summary>
        Private Enum OpenSide
            None
            Bottom
            Top
        End Enum

        ''' <summary>
        ''' 枠線の太さの半分だけ内側に寄せた描画領域を返します。
        ''' </summary>
        Public Shared Function CreateRectangleF(ByVal width As Integer, ByVal height As Integer, ByVal borderSize As Single) As RectangleF
            ' Pens stroke centred on the path, so the rectangle is inset by half the border; its
            ' right edge lands at width - 1 - borderSize / 2. Example: 100x30 with border 2 gives
            ' (1, 1, 97, 27).
            Return New RectangleF(borderSize / 2.0!, borderSize / 2.0!, width - borderSize - 1.0!, height - borderSize - 1.0!)
        End Function

#Region "左右が半円の図形"
        Public Shared Function CreatePathCircleRectL(ByVal rf As RectangleF) As GraphicsPath
            Return CreatePath(rf, rf.Height / 2, 0, 0, rf.Height / 2, False, OpenSide.None)
        End Function

        Public Shared Function CreatePathCircleRectLForTop(ByVal rf As RectangleF, ByVal isFill As Boolean) As GraphicsPath
            ' The top-left radius is the full height, which CreatePath caps at the smaller of half
            ' the width and the height; the arc then runs from the bottom-left up to the top edge,
            ' so this half's left end is a quarter circle.
            Return CreatePath(rf, rf.Height, 0, 0, 0, False, If(isFill, OpenSide.None, OpenSide.Bottom))
        End Function

        Public Shared Function CreatePathCircleRectLForBottom(ByVal rf As RectangleF, ByVal isFill As Boolean) As GraphicsPath
            ' Mirror of the top half: with the bottom-left radius equal to the height, the two
            ' halves together show one semicircle.
            Return CreatePath(rf, 0, 0, 0, rf.Height, False, If(isFill, OpenSide.None, OpenSide.Top))
        End Function

        Public Shared Function CreatePathCircleRectR(ByVal rf As RectangleF) As GraphicsPath
            Return CreatePath(rf, 0, rf.Height / 2, rf.Height / 2, 0, False, OpenSide.None)
        End Function

        Public Shared Function CreatePathCircleRectRForTop(ByVal rf As RectangleF, ByVal isFill As Boolean) As GraphicsPath
            Return CreatePath(rf, 0, rf.Height, 0, 0, False, If(isFill, OpenSide.None, OpenSide.Bottom))
        End Function

        Public Shared Function CreatePathCircleRectRForBottom(ByVal rf As RectangleF, ByVal isFill As Boolean) As GraphicsPath
            Return CreatePath(rf, 0, 0, rf.Height, 0, False, If(isFill, OpenSide.None, OpenSide.Top))
        End Function

        Public Shared Function CreatePathCircleRectLR(ByVal rf As RectangleF) As GraphicsPath
            ' The same half-height radius at all four corners gives a capsule when the width is at
            ' least the height.
            Dim r = rf.Height / 2
            Return CreatePath(rf, r, r, r, r, False, OpenSide.None)
        End Function

        Public Shared Function CreatePathCircleRectLRForTop(ByVal rf As RectangleF, ByVal isFill As Boolean) As GraphicsPath
            Return CreatePath(rf, rf.Height, rf.Height, 0, 0, False, If(isFill, OpenSide.None, OpenSide.Bottom))
        End Function

        Public Shared Function CreatePathCircleRectLRForBottom(ByVal rf As RectangleF, ByVal isFill As Boolean) As GraphicsPath
            Return CreatePath(rf, 0, 0, rf.Height, rf.Height, False, If(isFill, OpenSide.None, OpenSide.Top))
        End Function
#End Region

#Region "角を斜めに落とした図形"
        Public Shared Function CreatePathBevelRect(ByVal rf As RectangleF, ByVal corner As Single) As GraphicsPath
            Return CreatePath(rf, corner, corner, corner, corner, True, OpenSide.None)
        End Function

        Public Shared Function CreatePathBevelRectForTop(ByVal rf As RectangleF, ByVal isFill As Boolean, ByVal corner As Single) As GraphicsPath
            Return CreatePath(rf, corner, corner, 0, 0, True, If(isFill, OpenSide.None, OpenSide.Bottom))
        End Function

        Public Shared Function CreatePathBevelRectForBottom(ByVal rf As RectangleF, ByVal isFill As Boolean, ByVal corner As Single) As GraphicsPath
            Return CreatePath(rf, 0, 0, corner, corner, True, If(isFill, OpenSide.None, OpenSide.Top))
        End Function
#End Region

#Region "角丸の図形(cornerは角の円の直径)"
        Public Shared Function CreatePathRoundRect(ByVal rf As RectangleF, ByVal corner As Single) As GraphicsPath
            ' Arcs take a radius, so the diameter is halved: a corner of 10 gives radius 5 and
            ' 10x10 arc boxes.
            Dim r = corner / 2
            Return CreatePath(rf, r, r, r, r, False, OpenSide.None)
        End Function

        Public Shared Function CreatePathRoundRectForTop(ByVal rf As RectangleF, ByVal isFill As Boolean, ByVal corner As Single) As GraphicsPath
            Dim r = corner / 2
            Return CreatePath(rf, r, r, 0, 0, False, If(isFill, OpenSide.None, OpenSide.Bottom))
        End Function

        Public Shared Function CreatePathRoundRectForBottom(ByVal rf As RectangleF, ByVal isFill As Boolean, ByVal corner As Single) As GraphicsPath
            Dim r = corner / 2
            Return CreatePath(rf, 0, 0, r, r, False, If(isFill, OpenSide.None, OpenSide.Top))
        End Function
#End Region

        ''' <summary>
        ''' 四隅(左上、右上、右下、左下)の大きさを指定して図形のパスを作ります。
        ''' </summary>
        Private Shared Function CreatePath(ByVal rf As RectangleF, ByVal tl As Single, ByVal tr As Single, ByVal br As Single, ByVal bl As Single, ByVal isBevel As Boolean, ByVal open As OpenSide) As GraphicsPath
            ' The limit stops a corner from exceeding half the width or the height: for a 40x30
            ' rectangle it is 20, so a requested radius of 30 becomes 20; a negative width or
            ' height gives 0, making every corner square.
            Dim limit = Math.Max(0.0!, Math.Min(rf.Width / 2, rf.Height))
            tl = Math.Min(tl, limit) : tr = Math.Min(tr, limit) : br = Math.Min(br, limit) : bl = Math.Min(bl, limit)
            Dim x = rf.X, y = rf.Y, r = rf.Right, b = rf.Bottom
            Dim path As New GraphicsPath
            path.StartFigure()
            Select Case open
                Case OpenSide.Top
                    ' Outline for a bottom half: a zero-length line at the top-right starts the
                    ' figure there, the right edge and bottom corners follow, and a zero-length
                    ' line at the top-left ends it; GraphicsPath joins the segments, and leaving
                    ' the figure open keeps the top edge undrawn.
                    path.AddLine(r, y, r, y)
                    AddCorner(path, x, y, r, b, br, 2, isBevel)
                    AddCorner(path, x, y, r, b, bl, 3, isBevel)
                    path.AddLine(x, y, x, y)
                Case Else
                    ' A bottom-open outline starts at the bottom-left so the left edge is drawn up
                    ' to the first corner, and ends at the bottom-right so the right edge is
                    ' drawn; without CloseFigure the bottom edge stays out.
                    If open = OpenSide.Bottom Then path.AddLine(x, b, x, b)
                    AddCorner(path, x, y, r, b, tl, 0, isBevel)
                    AddCorner(path, x, y, r, b, tr, 1, isBevel)
                    If open = OpenSide.Bottom Then
                        path.AddLine(r, b, r, b)
                    Else
                        AddCorner(path, x, y, r, b, br, 2, isBevel)
                        AddCorner(path, x, y, r, b, bl, 3, isBevel)
                        ' Closing draws the last side, the left edge from the bottom-left corner
                        ' back to the start.
                        path.CloseFigure()
                    End If
            End Select
            Return path
        End Function

        ''' <summary>
        ''' 角(0:左上 1:右上 2:右下 3:左下)を時計回りにパスへ追加します。
        ''' </summary>
        Private Shared Sub AddCorner(ByVal path As GraphicsPath, ByVal x As Single, ByVal y As Single, ByVal r As Single, ByVal b As Single, ByVal size As Single, ByVal corner As Integer, ByVal isBevel As Boolean)
            Dim cx = If(corner = 0 OrElse corner = 3, x, r)
            Dim cy = If(corner < 2, y, b)
            If size <= 0 Then
                ' A square corner is a zero-length line at the rectangle's corner, so the joining
                ' lines still pass exactly through that point.
                path.AddLine(cx, cy, cx, cy)
                Return
            End If
            If isBevel Then
                Select Case corner
                    ' Each bevel runs clockwise, from the side before the corner to the side after
                    ' it, so the connecting lines form the straight sides.
                    Case 0 : path.AddLine(x, y + size, x + size, y)
                    Case 1 : path.AddLine(r - size, y, r, y + size)
                    Case 2 : path.AddLine(r, b - size, r - size, b)
                    Case Else : path.AddLine(x + size, b, x, b - size)
                End Select
            Else
                ' AddArc takes a bounding square, so its side is twice the radius; start angles
                ' 180, 270, 0 and 90 with 90-degree sweeps trace each corner clockwise on the
                ' y-down surface.
                Dim d = size * 2
                Select Case corner
                    Case 0 : path.AddArc(x, y, d, d, 180, 90)
                    Case 1 : path.AddArc(r - d, y, d, d, 270, 90)
                    Case 2 : path.AddArc(r - d, b - d, d, d, 0, 90)
                    Case Else : path.AddArc(x, b - d, d, d, 90, 90)
                End Select
            End If
        End Sub

    End Class
End Namespace
