' A Windows Forms button that adds keyboard shortcuts, exit and clear behaviour, change
' notifications for linked controls, and optional wait windows around its click. Setting Enabled
' or Visible through this class raises a change event outside design mode. OnClick blocks re-entry
' with _isClickNow, then does one of three things: it closes the form, it clears the active input
' area, or it raises ClickBefore and runs the Click handlers. Those handlers run directly, under a
' background-worker wait window, or from the Shown event of a modal wait window. FormKeyDown,
' attached to the owner form by AddHandlerFormKeyDown, turns the configured key combination into
' PerformClick.
Imports Norroto.West.Core.Exceptions
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design

#Region "ボタン"

Namespace Norroto.West.Core.Forms

<ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
Public Class ButtonExBase
    Inherits System.Windows.Forms.Button
    Implements Norroto.West.Core.Intfs.ILinkControl


#Region "<ILinkControl用宣言>"

#Region "<ILinkControlの実装>"


#Region "< EnabledAnyChangedイベント通知 >"

    ''' <summary>
    ''' Raised by OnEnabledAnyChanged after every assignment through the shadowed Enabled property,
    ''' even when the value does not change.
    ''' </summary>
    Public Event EnabledAnyChanged As Norroto.West.Core.Intfs.ILinkControl.EnabledAnyChangedEventHandler Implements Norroto.West.Core.Intfs.ILinkControl.EnabledAnyChanged

    ''' <summary>
    ''' Shadows rather than overrides, so the event fires only when Enabled is set through a
    ''' ButtonExBase reference; setting it through a Control or Button reference raises nothing.
    ''' </summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
            Me.OnEnabledAnyChanged(New System.EventArgs())
        End Set
    End Property

    Protected Friend Overloads Sub OnEnabledAnyChanged(ByVal e As System.EventArgs) Implements Norroto.West.Core.Intfs.ILinkControl.OnEnabledAnyChanged
        ' Nothing is raised in the designer, so linked controls are not toggled while the form is
        ' being edited.
        If Me.DesignMode = True Then Exit Sub
        RaiseEvent EnabledAnyChanged(Me, e)
    End Sub

#End Region

#Region "< VisibleAnyChangedイベント通知 >"

    Public Event VisibleAnyChanged As Norroto.West.Core.Intfs.ILinkControl.VisibleAnyChangedEventHandler Implements Norroto.West.Core.Intfs.ILinkControl.VisibleAnyChanged

    ''' <summary>
    ''' Same pattern as Enabled: setting Visible through this type raises VisibleAnyChanged, other
    ''' references do not.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
            Me.OnVisibleAnyChanged(New System.EventArgs())
        End Set
    End Property

    Protected Friend Overloads Sub OnVisibleAnyChanged(ByVal e As System.EventArgs) Implements Norroto.West.Core.Intfs.ILinkControl.OnVisibleAnyChanged
        If Me.DesignMode = True Then Exit Sub

        RaiseEvent VisibleAnyChanged(Me, e)
    End Sub

#End Region
#End Region

#End Region 'ILinkControl用宣言

#Region "<Public変数宣言>"

    ''' <summary>
    ''' WaitCursor switches the top-level control's cursor for the length of OnClick, and its
    ''' Finally block restores the default cursor.
    ''' </summary>
    Public Enum ClickWaitActions
        None
        WaitCursor
    End Enum

    ''' <summary>
    ''' The key values equal the Keys codes, so FormKeyDown compares them directly with
    ''' KeyEventArgs.KeyCode; None is 0, the same as Keys.None.
    ''' </summary>
    Public Enum OnClickKeys
        None

        F1 = Keys.F1
        F2 = Keys.F2
        F3 = Keys.F3
        F4 = Keys.F4
        F5 = Keys.F5
        F6 = Keys.F6
        F7 = Keys.F7
        F8 = Keys.F8
        F9 = Keys.F9
        F10 = Keys.F10
        F11 = Keys.F11
        F12 = Keys.F12

        Esc = Keys.Escape
        Enter = Keys.Enter

    End Enum


    ''' <summary>
    ''' DispForNewJobIsMain wraps the click in a BackgroundWorkerWaitWindow and runs the Click
    ''' handlers directly; DispForMainJobIsMain shows a modal WaitWindow and runs them from its
    ''' Shown event.
    ''' </summary>
    Public Enum ShowWaitWindowList
        None
        DispForNewJobIsMain
        DispForMainJobIsMain
    End Enum

#End Region
#Region "<クリック時のイベントの宣言>"

    ''' <summary>
    ''' 待ち画面を表示したが実際の重い処理はバックグラウンドのスレッドで実行される場合に処理を行う場所です。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Event ClickForWaitThreadRun(ByVal sender As Object, ByVal e As Norroto.West.Core.Forms.ClickForWaitThreadRunEventArgs)

    ''' <summary>
    ''' クリックされた時に発生します。発生する順番はClickのみの場合に他に優先する順番で発生します
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Event ClickBefore(ByVal sender As Object, ByVal e As Norroto.West.Core.Forms.ButtonClickBeforeEventArgs)

#End Region

#Region "<クリック時待ち画面制御>"

    ''' <summary>
    ''' Both fields are assigned only inside OnClick and refer to the window of the current or most
    ''' recent click; the Using blocks dispose that window, but the field keeps the reference.
    ''' </summary>
    Private WithEvents _waitWindowNewThread As Norroto.West.Core.Forms.BackgroundWorkerWaitWindow
    Private WithEvents _waitWindowMainThread As Norroto.West.Core.Forms.WaitWindow

#End Region

#Region "<Privateメンバ定数、変数宣言>"


    Private _onClickKey As OnClickKeys = OnClickKeys.None   'クリック時にファンクションキー押下時ClickReqest
    ''' <summary>
    ''' Ctrl and Shift must match these flags exactly in FormKeyDown, so with both False the key
    ''' pressed together with Ctrl does nothing.
    ''' </summary>
    Private _isOnClickCtrlKey As Boolean = False
    Private _isOnClickShiftKey As Boolean = False
    Private _onClickKeyWithFocus As Boolean = True

    Private _isExitButton As Boolean = False
    Private _isClearButton As Boolean = False

    Private _InputAreaSetting As New List(Of Norroto.West.Core.Forms.ButtonInputAreaSetting)  'クリック時に指定画面をアクティブにする。

    Private _linkControl As New List(Of LinkControlSetteing)

    Private _showWaitWindow As ShowWaitWindowList = ShowWaitWindowList.None
    Private _isEnterKeyMoveClick As Boolean = False '入力可能な最後のコントロールでEnter押下時にがエラーを検知しない場合にクリックイベントを発生させる
    Private _clickWaitAction As ClickWaitActions = ClickWaitActions.None

    ''' <summary>
    ''' Set at the start of OnClick and cleared in its Finally; it blocks nested clicks and gates
    ''' WaitWindowCancel and WaitWindowMessage.
    ''' </summary>
    Private _isClickNow As Boolean = False  'クリック中を判定する

#End Region


#Region "<Publicなプロパティメソッドの宣言>"

    <Browsable(True)> _
    <Category("Extend - 動作")> _
    <Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property LinkControl As List(Of LinkControlSetteing) Implements Norroto.West.Core.Intfs.ILinkControl.LinkControl
        Get
            Return _linkControl
        End Get
    End Property

    ''' <summary>
    ''' Changing the key does not attach the form handler by itself; AddHandlerFormKeyDown reads
    ''' this value when it is called.
    ''' </summary>
    <DefaultValue(GetType(OnClickKeys), "None")> _
    <Browsable(True)> _
    <Category("Extend - 動作")> _
    <Description("指定されたキーが押された場合にClickイベントを生成します。この機能を使用するには、フォームのKeyPreviewをTrueに設定してください。また、Ctrl・Shiftキーも別プロパティで設定することが可能です")> _
    Public Property OnClickKey As OnClickKeys
        Get
            Return _onClickKey
        End Get
        Set(value As OnClickKeys)
            _onClickKey = value

        End Set
    End Property


    <Category("Extend - 動作")> _
    <DefaultValue(False)> _
    <Browsable(True)> _
    <Description("OnClickKeyプロパティの補助項目です。Trueに設定することでCtrlキーが押された場合にだけClickイベントを生成します。")> _
    Public Property OnClickCtrlKey As Boolean
        Get
            Return _isOnClickCtrlKey
        End Get
        Set(value As Boolean)
            _isOnClickCtrlKey = value
        End Set
    End Property


    <Category("Extend - 動作")> _
    <DefaultValue(False)> _
    <Browsable(True)> _
    <Description("OnClickKeyプロパティの補助項目です。Trueに設定することでShiftキーが押された場合にだけClickイベントを生成します。")> _
    Public Property OnClickShiftKey As Boolean
        Get
            Return _isOnClickShiftKey
        End Get
        Set(value As Boolean)
            _isOnClickShiftKey = value
        End Set
    End Property

    <Browsable(True)> _
        <Category("Extend - 動作")> _
        <DefaultValue(True)> _
        <Description("[ OnClickKey ]プロパティを設定している場合に指定キーが押されたらフォーカスをボタンに設定する場合はTrueを設定します。")> _
        Public Property OnClickKeyWithFocus() As Boolean
        Get
            Return _onClickKeyWithFocus
        End Get
        Set(ByVal value As Boolean)
            _onClickKeyWithFocus = value
        End Set
    End Property

    <DefaultValue(False)> _
    <Browsable(True)> _
    <Category("Extend - 動作")> _
    <Description("ボタンをクリックした時に画面を終了させる場合はTrueを設定してください。")> _
    Public Property IsExitButton() As Boolean
        Get
            Return _isExitButton
        End Get
        Set(ByVal value As Boolean)
            _isExitButton = value
        End Set
    End Property

    <DefaultValue(False)> _
    <Browsable(True)> _
    <Category("Extend - 動作")> _
    <Description("ボタンをクリックした時に画面をクリアさせる場合はTrueを設定してください。")> _
    Public Property IsClearButton() As Boolean
        Get
            Return _isClearButton
        End Get
        Set(ByVal value As Boolean)
            _isClearButton = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Extend - 動作")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <Description("入力エリア変更時のプロパティ変更などの連携情報を設定します。主な設定イメージは、対象となるパネルを設定してそのパネルが有効になった場合にTextプロパティなど変更するか設定します。")> _
    Public ReadOnly Property InputAreaSetting As List(Of Norroto.West.Core.Forms.ButtonInputAreaSetting)
        Get
            Return _InputAreaSetting
        End Get
    End Property

    <DefaultValue(GetType(ShowWaitWindowList), "None")> _
        <Browsable(True)> _
        <Category("Extend - 動作")> _
        <Description("ボタンをクリックした時に待ち画面を表示する場合はNone以外を設定してください。")> _
        Public Property ShowWaitWindow() As ShowWaitWindowList
        Get
            Return _showWaitWindow
        End Get
        Set(ByVal value As ShowWaitWindowList)
            _showWaitWindow = value
        End Set
    End Property

    <DefaultValue(False)> _
        <Browsable(True)> _
        <Category("Extend - 動作")> _
        <Description("このコントロールの直前タブオーダーの入力可能なコントロールでEnterキーでエラーチェック後にＯＫとなれば自動的にClickイベントを生成する場合はTrueを設定してください。")> _
        Public Property IsEnterKeyMoveClick() As Boolean
        Get
            Return _isEnterKeyMoveClick
        End Get
        Set(ByVal value As Boolean)
            _isEnterKeyMoveClick = value
        End Set
    End Property

    <DefaultValue(GetType(ClickWaitActions), "None")> _
        <Browsable(True)> _
        <Category("Extend - 表示")> _
        <Description("ボタンをクリックした時に行う待ち合わせ動作を設定します。" & vbCrLf & _
        "WaitCursor：マウスポインタを砂時計に変更")> _
        Public Property ClickWaitAction() As ClickWaitActions
        Get
            Return _clickWaitAction
        End Get
        Set(ByVal value As ClickWaitActions)
            _clickWaitAction = value
        End Set
    End Property

    ''' <summary>
    ''' Outside a click the getter returns False and the setter does nothing; during a click with
    ''' ShowWaitWindow None, both throw. Otherwise they forward to the window of the current mode.
    ''' </summary>
    <DefaultValue(False)> _
        <Browsable(False)> _
        Public Property WaitWindowCancel() As Boolean
        Get
            If _isClickNow = False Then
                Return False
            End If

            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    Return _waitWindowNewThread.GetCancel

                Case ShowWaitWindowList.DispForMainJobIsMain
                    Return _waitWindowMainThread.JobCancel

                Case Else
                    Throw New Exception("WaitWindowCancelは、待ち画面を表示する場合しか操作できません。")
            End Select
        End Get
        Set(value As Boolean)
            If _isClickNow = False Then
                Exit Property
            End If

            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    _waitWindowNewThread.SetCancel(value)

                Case ShowWaitWindowList.DispForMainJobIsMain
                    _waitWindowMainThread.JobCancel = value

                Case Else
                    Throw New Exception("WaitWindowCancelは、待ち画面を表示する場合しか操作できません。")
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Same rules as WaitWindowCancel; in main-thread mode the setter also calls Refresh, so the
    ''' new text is painted immediately.
    ''' </summary>
    <DefaultValue("")> _
    <Browsable(False)> _
    Public Property WaitWindowMessage() As String
        Get
            If _isClickNow = False Then
                Return ""
            End If

            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    Return _waitWindowNewThread.GetMessage

                Case ShowWaitWindowList.DispForMainJobIsMain
                    Return _waitWindowMainThread.Message

                Case Else
                    Throw New Exception("WaitWindowMessageは、待ち画面を表示する場合しか操作できません。")
            End Select

        End Get
        Set(value As String)
            If _isClickNow = False Then
                Exit Property
            End If

            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    _waitWindowNewThread.SetMessage(value)

                Case ShowWaitWindowList.DispForMainJobIsMain
                    _waitWindowMainThread.Message = value
                    _waitWindowMainThread.Refresh()
                Case Else
                    Throw New Exception("WaitWindowMessageは、待ち画面を表示する場合しか操作できません。")
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Only valid in DispForNewJobIsMain. The owner form must be a FormExBase or DirectCast throws,
    ''' and the field is Nothing until the first click in this mode.
    ''' </summary>
    Public Sub WaitWindowLoad()
        Select Case Me.ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                _waitWindowNewThread.ShowJobIsMainThread(DirectCast(Me.FindForm, FormExBase))
            Case Else
                Throw New Norroto.West.Core.Exceptions.BaseException("WaitWindowLoadメソッドは、[ ShowWaitWindow = DispForNewJobIsMain ]の場合のみ使用可能です", False)
        End Select
    End Sub

    ''' <summary>
    ''' In main-thread mode this only hides the window; closing happens in the Finally of
    ''' waitWindowMainThread_Shown.
    ''' </summary>
    Public Sub WaitWindowClose()
        Select Case Me.ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then
                    _waitWindowNewThread.CloseWindow()
                End If

            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then
                    _waitWindowMainThread.Hide()
                End If
        End Select
    End Sub

    Public Sub WaitWindowHide()
        Select Case Me.ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then
                    _waitWindowNewThread.HideWindow()
                End If
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then
                    _waitWindowMainThread.Hide()
                End If
        End Select
        ' After hiding, the owner form is activated so it regains focus; this runs in every mode,
        ' including None.
        Me.FindForm.Activate()
    End Sub

    Public Sub WaitWindowShow()
        Select Case Me.ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then
                    _waitWindowNewThread.ShowWindow()
                End If
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then
                    _waitWindowMainThread.Visible = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Sets the progress bar maximum in either mode, and does nothing when the window for the
    ''' current mode has not been created.
    ''' </summary>
    Public Sub WaitWindowSetPgBarMaximum(ByVal max As Integer)
        Select Case Me.ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then
                    _waitWindowNewThread.SetPgBarMaximum(max)
                End If
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then
                    _waitWindowMainThread.MyProgressBar.Maximum = max
                End If
        End Select
    End Sub

    ''' <summary>
    ''' This overload advances the progress bar by one step. In main-thread mode the value stops at
    ''' Maximum: with Maximum 3, a fourth call leaves Value at 3.
    ''' </summary>
    Public Sub WaitWindowSetPgBarMaximum()
        Select Case Me.ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then
                    _waitWindowNewThread.SetPgBarNext()
                End If
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then
                    If _waitWindowMainThread.MyProgressBar.Maximum > _waitWindowMainThread.MyProgressBar.Value Then
                        _waitWindowMainThread.MyProgressBar.Value += 1
                    End If
                End If
        End Select
    End Sub

#End Region

#Region "<Publicクリック時動作>"
    ''' <summary>
    ''' Exit and clear buttons return before ClickBefore is raised, so they never show a wait window
    ''' or fire Click.
    ''' </summary>
    Protected Overrides Sub OnClick(e As System.EventArgs)

        'クリック中は何もしない
        If _isClickNow = True Then
            ' A click that arrives while the handlers are still running is dropped, not queued.
            Exit Sub
        End If

        Try

            ' Set inside the Try so the Finally clears it on every path, including exceptions and
            ' the early Return and Exit Sub statements.
            _isClickNow = True

            Select Case Me._clickWaitAction
                Case ClickWaitActions.WaitCursor
                    Me.TopLevelControl.Cursor = Cursors.WaitCursor
            End Select

            If _isExitButton = True Then
                ' Return still runs the Finally, which resets the cursor only if TopLevelControl
                ' still exists after the form has closed.
                Me.FindForm.Close()

                Return

            ElseIf _isClearButton = True Then

                Dim SelfForm As FormExBase = DirectCast(Me.FindForm, FormExBase)

                ' When the form tracks user edits, the active input area's panel is checked with
                ' the clear message. A True result from MyControlUserModified stops the clear.
                If SelfForm.UserModifiedMode <> FormExBase.UserModifiedModeList.None Then
                    Dim CurrentInputArea As InputAreaPanelsSetting = SelfForm.GetActiveInputAreaSetting()

                    If CurrentInputArea IsNot Nothing AndAlso _
                        CurrentInputArea.IsUserModifiedTarget = True Then

                        If SelfForm.MyControlUserModified(CurrentInputArea.InputPanel, _
                            FormExBase.UserModifiedMsgList.ClearMsg) = True Then

                            Exit Sub
                        End If
                    End If
                End If

                ' Reached when no modification check applies or when the check returns False.
                SelfForm.InputAreaMoveBack()

                Exit Sub

            End If

            Dim ownerForm As FormExBase = DirectCast(Me.FindForm, FormExBase)
            ' ClickBefore handlers receive the form's WaitWinSetting and can change it before the
            ' main-thread wait window is initialised from it below.
            Dim e2 As New ButtonClickBeforeEventArgs(ownerForm.WaitWinSetting)
            RaiseEvent ClickBefore(Me, e2)

            Select Case Me._showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    ' This block creates the window but never shows it; WaitWindowLoad is the
                    ' member that shows it.
                    Using newThreadWindow As New BackgroundWorkerWaitWindow
                        _waitWindowNewThread = newThreadWindow

                        Try
                            MyBase.OnClick(e)

                            ' Exit Sub inside the Try and Using still runs the Finally that
                            ' reactivates the form and then disposes the window.
                            Exit Sub
                        Catch ex As Exception
                            ' On failure the wait window is closed before the exception is
                            ' rethrown wrapped in BaseException.
                            Me.WaitWindowClose()
                            Throw New BaseException(ex, True)

                        Finally

                            Me.FindForm.Activate()
                        End Try

                    End Using

                Case ShowWaitWindowList.DispForMainJobIsMain
                    Using mainThreadWindow As New WaitWindow
                        _waitWindowMainThread = mainThreadWindow

                        ownerForm.WaitWinSetting.InitForm(mainThreadWindow)

                        ' ShowDialog blocks here while waitWindowMainThread_Shown runs the Click
                        ' handlers; that handler closes the dialog, and only then does this call
                        ' return.
                        mainThreadWindow.ShowDialog(ownerForm) 'パフォーマンス悪い


                        Exit Sub
                    End Using

                Case Else
                    MyBase.OnClick(e)

                    Exit Sub
            End Select

        Finally

            ' Runs after the wait windows are disposed, so WaitWindowCancel and WaitWindowMessage
            ' stop forwarding once the click ends.
            _isClickNow = False

            Select Case Me._clickWaitAction
                Case ClickWaitActions.WaitCursor
                    If Me.TopLevelControl IsNot Nothing Then
                        Me.TopLevelControl.Cursor = Cursors.Default
                    End If
            End Select
        End Try

    End Sub

    '新スレッドから値を反映する場合に使用します。
    Private Sub waitWindowNewThread_WaitWindowDoWork(sender As Object, e As Norroto.West.Core.Forms.WaitWindowDoWorkEventArgs) Handles _waitWindowNewThread.WaitWindowDoWork
        ' Forwards the wait window's work notification as ClickForWaitThreadRun; the arguments are
        ' created fresh and carry nothing from e.
        Dim waitWinThreadsEve As New ClickForWaitThreadRunEventArgs
        RaiseEvent ClickForWaitThreadRun(Me, waitWinThreadsEve)
    End Sub

    '新スレッドの場合でもメインスレッドの場合でもこのタイミングで処理
    Private Sub waitWindowMainThread_Shown(sender As Object, e As System.EventArgs) Handles _waitWindowMainThread.Shown
        Try
            ' Refresh paints the dialog before the Click handlers run, and the Finally closes it
            ' even if a handler throws, which lets ShowDialog in OnClick return.
            _waitWindowMainThread.Refresh()
            ' The Shown event's arguments are passed on as the Click event's arguments.
            MyBase.OnClick(e)
        Finally
            If Not _waitWindowMainThread Is Nothing Then
                _waitWindowMainThread.Close()
            End If

        End Try
    End Sub


#End Region

#Region "<Private以降の処理>"
    Protected Friend Sub AddHandlerFormKeyDown()

        ' Each call with a key set adds one more registration of FormKeyDown, and each call with
        ' None removes one.
        If Me.FindForm Is Nothing Then Exit Sub

        If OnClickKey = OnClickKeys.None Then
            RemoveHandler Me.FindForm.KeyDown, AddressOf FormKeyDown
        Else
            AddHandler Me.FindForm.KeyDown, AddressOf FormKeyDown
        End If
    End Sub


    Protected Sub FormKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        ' The enum is compared with Keys by value; KeyCode carries no modifier bits, and modifiers
        ' are checked separately below.
        If e.KeyCode <> _onClickKey Then
            Exit Sub
        End If
        ' Modifiers are read from the live keyboard state. Ctrl and Shift must match the flags
        ' exactly and Alt must be up: with OnClickKey F5 and OnClickCtrlKey True, Ctrl+F5 clicks,
        ' but F5 and Ctrl+Shift+F5 do not.
        If My.Computer.Keyboard.CtrlKeyDown <> _isOnClickCtrlKey Then
            Exit Sub
        End If
        If My.Computer.Keyboard.ShiftKeyDown <> _isOnClickShiftKey Then
            Exit Sub
        End If

        If My.Computer.Keyboard.AltKeyDown = True Then
            Exit Sub
        End If
        If _onClickKeyWithFocus Then
            Me.Focus()
        End If
        ' PerformClick goes through OnClick, so key presses get the same re-entry guard and
        ' wait-window handling as mouse clicks.
        Me.PerformClick()
    End Sub

#End Region

End Class
End Namespace
#End Region
