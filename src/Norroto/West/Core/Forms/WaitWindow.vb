Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 処理中に表示する待ち画面です。メッセージ、キャンセルボタン、プログレスバーを持ちます。
    ''' </summary>
    Public Class WaitWindow
        Inherits Form

        Private ReadOnly _lblMessage As New Label
        Private ReadOnly _pgBar As New ProgressBar
        Private ReadOnly _btnCancel As New Button

        ''' <summary>
        ''' The layout is fixed in code. The progress bar and cancel button start hidden and appear
        ''' only through ShowProgressBar and ShowCancelButton.
        ''' </summary>
        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            ' ControlBox=False removes the title-bar buttons, so the window offers no close button
            ' of its own.
            Me.ControlBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(360, 120)
            Me.Text = "処理中"
            _lblMessage.SetBounds(12, 12, 336, 40)
            _lblMessage.Text = "しばらくお待ちください。"
            _pgBar.SetBounds(12, 56, 336, 20)
            ' Hidden until ShowProgressBar is set, so by default the window shows only the
            ' message.
            _pgBar.Visible = False
            _btnCancel.SetBounds(136, 84, 88, 28)
            _btnCancel.Text = "キャンセル"
            _btnCancel.Visible = False
            ' A click only sets JobCancel to True and leaves the window open. Nothing in this
            ' class resets the flag, so a reused window needs JobCancel set back to False.
            AddHandler _btnCancel.Click, Sub(s, e) Me.JobCancel = True
            Me.Controls.AddRange(New Control() {_lblMessage, _pgBar, _btnCancel})
        End Sub

        ''' <summary>
        ''' キャンセルボタンが押された場合はTrueです。
        ''' </summary>
        Public Property JobCancel As Boolean

        ''' <summary>
        ''' Message and the two Show properties read and write the child controls directly and keep
        ''' no state of their own.
        ''' </summary>
        Public Property Message As String
            Get
                Return _lblMessage.Text
            End Get
            Set(value As String)
                _lblMessage.Text = value
            End Set
        End Property

        ''' <summary>
        ''' This is the button's own Visible flag.
        ''' </summary>
        Public Property ShowCancelButton As Boolean
            Get
                Return _btnCancel.Visible
            End Get
            Set(value As Boolean)
                _btnCancel.Visible = value
            End Set
        End Property

        Public Property ShowProgressBar As Boolean
            Get
                Return _pgBar.Visible
            End Get
            Set(value As Boolean)
                _pgBar.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' Exposes the bar itself, so callers set Minimum, Maximum and Value on it directly.
        ''' </summary>
        Public ReadOnly Property MyProgressBar As ProgressBar
            Get
                Return _pgBar
            End Get
        End Property

    End Class
End Namespace
