Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フォームのエラーの一覧を表示する画面です。
    ''' </summary>
    Public Class MyErrorView
        Inherits Form

        Private ReadOnly _list As New ListBox
        Private ReadOnly _btnClose As New Button

        ''' <summary>
        ''' 表示するエラーの一覧です。
        ''' </summary>
        Public Property ErrorDataSource As List(Of FormErrorInfo)

        ''' <summary>
        ''' Builds the layout in code. The list is anchored on all four sides, so it grows with the
        ''' form, while the button stays at the bottom right.
        ''' </summary>
        Public Sub New()
            Me.Text = "エラー一覧"
            Me.ClientSize = New Size(560, 300)
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            Me.ShowInTaskbar = False
            _list.SetBounds(12, 12, 536, 240)
            _list.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            _list.HorizontalScrollbar = True
            _btnClose.SetBounds(458, 262, 90, 28)
            _btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            _btnClose.Text = "閉じる"
            AddHandler _btnClose.Click, Sub(s, e) Me.Close()
            ' The close button is both AcceptButton and CancelButton, so Enter and Esc both close
            ' the form.
            Me.AcceptButton = _btnClose
            Me.CancelButton = _btnClose
            Me.Controls.AddRange(New Control() {_list, _btnClose})
        End Sub

        ''' <summary>
        ''' The list is filled only at load time, so ErrorDataSource must be set before the form is
        ''' shown; changes made afterward are not displayed.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            ' Clears first so that items are never duplicated if the form is loaded again.
            _list.Items.Clear()
            ' A Nothing source leaves the list empty instead of throwing.
            If ErrorDataSource IsNot Nothing Then
                For Each info In ErrorDataSource
                    ' Each entry adds its Msg as one line, in the order of the source list.
                    _list.Items.Add(info.Msg)
                Next
            End If
        End Sub

    End Class
End Namespace
