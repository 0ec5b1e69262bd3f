Namespace Norroto.West.Core.Forms
    Partial Public Class SameToolTip

        Public Sub New()
            MyBase.New()
            ' DefaultValue属性と同じ値を初期値とします。
            _showAlign = ShowAlignList.BottomLeft
            _cornerSize = 15
            _isCornerArc = False
            _arrowHeight = 10
            _arrowWidth = 10
            _borderColor = Color.Maroon
            _borderSize = 2
            _backColor = Color.LavenderBlush
            _foreColor = Color.Maroon
            _opacity = 0.9
            AddHandler Me.Disposed, AddressOf SameToolTip_Disposed
        End Sub

        ''' <summary>
        ''' コントロール(セルを指定した場合はそのセル)を指す吹き出しを表示します。ShowInitの後に使用します。
        ''' </summary>
        Public Sub ShowPopup(ByVal text As String, ByVal ctl As Control, ByVal cell As DataGridViewCell)
            If _ownerForm Is Nothing OrElse _popupForm Is Nothing OrElse ctl Is Nothing Then Exit Sub
            _drawText = text
            _trgControl = ctl
            _trgCell = cell
            Dim pos As New Point(0, 0)
            CreatePointToFrom(ctl, pos)
            Dim size As Size = ctl.Size
            If cell IsNot Nothing AndAlso TypeOf ctl Is DataGridView Then
                Dim cellRect = CType(ctl, DataGridView).GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, False)
                pos = Point.Add(pos, New Size(cellRect.X, cellRect.Y))
                size = cellRect.Size
            End If
            _drawControlPos = pos
            _drawControlSize = size
            _isShowPopup = True
            _popupForm.Invalidate()
            _popupForm.Update()
        End Sub

    End Class
End Namespace
