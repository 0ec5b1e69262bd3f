Imports System.Threading

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 呼び出し元のスレッドで処理を行っている間、別のスレッドで待ち画面を表示するクラスです。
    ''' 待ち画面の操作はすべて待ち画面のスレッドへ渡されます。
    ''' </summary>
    Public Class BackgroundWorkerWaitWindow
        Implements IDisposable

        ''' <summary>
        ''' 待ち画面が表示された時に待ち画面のスレッドで発生します。
        ''' </summary>
        Public Event WaitWindowDoWork(ByVal sender As Object, ByVal e As WaitWindowDoWorkEventArgs)

        ''' <summary>
        ''' Created and used on the wait-window thread; other threads reach it only through
        ''' InvokeWindow.
        ''' </summary>
        Private _window As WaitWindow
        Private _thread As Thread
        ''' <summary>
        ''' Signalled when the window is first shown or when its thread ends, and this releases the
        ''' wait at the end of ShowJobIsMainThread.
        ''' </summary>
        Private ReadOnly _shown As New ManualResetEvent(False)

        ''' <summary>
        ''' 待ち画面を別スレッドで表示します。ownerの待ち画面設定を使用します。処理は呼び出し元のスレッドで続けてください。
        ''' </summary>
        Public Sub ShowJobIsMainThread(ByVal owner As FormExBase)
            ' A second call is ignored while a thread exists; CloseWindow clears _thread, so the
            ' window can be shown again afterwards.
            If _thread IsNot Nothing Then Return
            ' The setting and the bounds are read on the caller's thread, so the new thread never
            ' touches owner.
            Dim setting = owner.WaitWinSetting
            Dim ownerBounds = owner.Bounds
            _shown.Reset()
            _thread = New Thread(
                Sub()
                    _window = New WaitWindow
                    setting.InitForm(_window)
                    _window.StartPosition = FormStartPosition.Manual
                    ' Centres the window on the owner: owner X 100, owner width 800 and window
                    ' width 300 give X = 100 + (800 - 300) \ 2 = 350.
                    _window.Location = New Point(ownerBounds.X + (ownerBounds.Width - _window.Width) \ 2,
                                                 ownerBounds.Y + (ownerBounds.Height - _window.Height) \ 2)
                    _window.TopMost = True
                    ' The caller is released first, so WaitWindowDoWork handlers run on the
                    ' wait-window thread while the caller goes on with its work.
                    AddHandler _window.Shown, Sub(s, e)
                                                  _shown.Set()
                                                  RaiseEvent WaitWindowDoWork(Me, New WaitWindowDoWorkEventArgs)
                                              End Sub
                    ' Runs the message loop until the window closes. The Set that follows releases
                    ' the caller even when the window closes before Shown fires.
                    Application.Run(_window)
                    _window.Dispose()
                    _shown.Set()
                End Sub)
            ' Windows Forms needs an STA thread, and as a background thread it does not keep the
            ' process alive.
            _thread.SetApartmentState(ApartmentState.STA)
            _thread.IsBackground = True
            _thread.Start()
            ' Waits at most 5 seconds. After a timeout the call still returns, and InvokeWindow
            ' calls do nothing until the window handle exists.
            _shown.WaitOne(5000)
        End Sub

        Private Sub InvokeWindow(ByVal action As Action)
            Dim w = _window
            ' Calls are dropped when the window is absent, disposed or has no handle yet, so the
            ' public methods do nothing before the window shows or after it closes.
            If w Is Nothing OrElse w.IsDisposed OrElse Not w.IsHandleCreated Then Return
            Try
                ' Invoke runs the action on the window thread and blocks until it finishes. A
                ' window closing in the meantime raises one of the two caught exceptions, which
                ' are ignored.
                w.Invoke(action)
            Catch ex As ObjectDisposedException
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Private Function InvokeWindow(Of T)(ByVal func As Func(Of T), ByVal defaultValue As T) As T
            Dim result As T = defaultValue
            ' result keeps defaultValue when the call is dropped; for example, GetCancel returns
            ' False when there is no window.
            InvokeWindow(Sub() result = func())
            Return result
        End Function

        ''' <summary>
        ''' 待ち画面を閉じ、待ち画面のスレッドの終了を待ちます。
        ''' </summary>
        Public Sub CloseWindow()
            ' Close ends Application.Run, then Join waits up to 5 seconds for the thread to
            ' dispose the window and exit. _thread is cleared whether or not the thread finished.
            InvokeWindow(Sub() _window.Close())
            If _thread IsNot Nothing Then
                _thread.Join(5000)
                _thread = Nothing
            End If
        End Sub

        Public Sub HideWindow()
            InvokeWindow(Sub() _window.Hide())
        End Sub

        Public Sub ShowWindow()
            InvokeWindow(Sub() _window.Show())
        End Sub

        Public Function GetCancel() As Boolean
            Return InvokeWindow(Function() _window.JobCancel, False)
        End Function

        Public Sub SetCancel(ByVal value As Boolean)
            InvokeWindow(Sub() _window.JobCancel = value)
        End Sub

        Public Function GetMessage() As String
            Return InvokeWindow(Function() _window.Message, "")
        End Function

        Public Sub SetMessage(ByVal value As String)
            InvokeWindow(Sub()
                             _window.Message = value
                             ' Refresh forces an immediate repaint rather than waiting for a later
                             ' paint message.
                             _window.Refresh()
                         End Sub)
        End Sub

        Public Sub SetPgBarMaximum(ByVal max As Integer)
            InvokeWindow(Sub() _window.MyProgressBar.Maximum = max)
        End Sub

        ''' <summary>
        ''' プログレスバーを1つ進めます(最大値を超えません)。
        ''' </summary>
        Public Sub SetPgBarNext()
            InvokeWindow(Sub()
                             ' The check keeps Value at or below Maximum: with Maximum 3, a fourth
                             ' call leaves Value at 3.
                             If _window.MyProgressBar.Value < _window.MyProgressBar.Maximum Then
                                 _window.MyProgressBar.Value += 1
                             End If
                         End Sub)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The window is closed and its thread joined before the event handle is disposed.
            CloseWindow()
            _shown.Dispose()
        End Sub

    End Class
End Namespace
