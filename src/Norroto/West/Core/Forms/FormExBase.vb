' Provides a base Windows Forms form that wires the project's extended controls together at load
' time and adds form-wide services. OnLoad walks the control tree once to hook error-tooltip, link
' and button handlers, then arranges the input-area panels so only the first is enabled; the Move
' methods later shift which panel is enabled and refresh button states. Validation gathers
' messages into one shared error list through MyErrorCheck and the MyErrorAdd overloads, and
' MyErrorShow displays and then empties that list. Key overrides turn a configured key chord into
' a control search, and closing is gated by a user-close flag and the modified-check setting.
Imports Norroto.West.Core.Errors
Imports Norroto.West.Core.EnumType
Imports System.Text
Imports Norroto.West.Core.Utility
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Norroto.West.Core.Forms.DataGridViewColumn
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.MyApplication
Imports Norroto.West.Core.Exceptions
Imports System.Drawing.Design

Namespace Norroto.West.Core.Forms

Public Class FormExBase

#Region "   --- フォーム標準追加機能"

#Region "   --- エラーチェック機能"

    '***********************************************************************
    '* MyControlErrorCheck - グループエリア内のエラーチェックを行います            *
    '* MyErrorAdd          - ユーザー定義のエラーを追加します              *
    '* MyErrorClear        - エラーメッセージをクリアします                *
    '* MyErrorShow         - エラーメッセージを表示します                  *
    '***********************************************************************

    '<summary>
    '標準のエラープロバイダです。
    '</summary>
    Private WithEvents _myErrProvider As New ErrorProviderExBase
    '<summary>
    '標準のエラーメッセージです。
    '</summary>
    Private _myErrMessage As New InputErrorMessage()

    ''' <summary>
    ''' Exposed read-only with Content serialization so the designer edits the provider's own
    ''' settings instead of replacing the instance; its SetErrored event is handled further down to
    ''' drive the error tooltip.
    ''' </summary>
    <Description("フォーム標準で使用するエラープロバイダです。")> _
        <Category("Extend - エラーチェック")> _
        <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property MyErrProvider() As ErrorProviderExBase
        Get
            Return _myErrProvider
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the provider: the designer serializes the contents of this single message
    ''' object, which the form creates itself.
    ''' </summary>
    <Description("標準チェックで使用するエラーメッセージです。")> _
        <Browsable(True)> _
        <Category("Extend - エラーチェック")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property MyErrMessage() As InputErrorMessage
        Get
            Return _myErrMessage
        End Get
    End Property

    '<summary>
    'フォーム上で標準でエラーチェック中の場合はｔｒｕｅになります
    '</summary>
    Protected _isNowMyErrorChecking As Boolean = False
    ''' <summary>
    ''' True only while MyErrorCheck is running its walk, because that method resets the field in a
    ''' Finally block even when a control's check throws.
    ''' </summary>
    Public ReadOnly Property IsNowMyErrorChecking() As Boolean
        Get
            Return _isNowMyErrorChecking
        End Get
    End Property


#End Region

#Region "   --- エラーツールヒント"

    ''' <summary>
    ''' Read in OnLoad when handlers are attached, in OnShown to initialise the tooltip and in the
    ''' provider's SetErrored handler, so turning it off after load stops popups without detaching
    ''' the handlers.
    ''' </summary>
    <Browsable(True)> _
     <DefaultValue(True)> _
     <Category("Extend - エラーツールヒント")> _
     <Description("拡張コントロールでエラーが発生した場合にエラー内容を表すツールヒントを表示する場合はTrueを設定します。フォームロードで各コントロールと紐付けを行うのでロードされる前に設定が必要です。")> _
    Public Property ShowErrorToolTip() As Boolean = True

    <Category("Extend - エラーツールヒント")> _
         <Description("フォーム標準で使用するエラーツールチップです。")> _
         <Browsable(True)> _
         <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ErrorToolTip() As SameToolTip
        Get
            Return _errorToolTip
        End Get
    End Property

    '<summary>
    '標準のエラーツールチップです。
    '</summary>
    Private _errorToolTip As New SameToolTip()

#End Region

#Region "   --- フォーム初期化機能"

    ''' <summary>
    ''' When True, OnLoad clears the whole form through MyControlClear after the Load event has run,
    ''' so values set by Load handlers are cleared as well.
    ''' </summary>
    <Description("フォームロード終了後に全体をクリアする場合はTrueを設定します。")> _
        <Category("Extend - 初期化")> _
        <Browsable(True)> _
        <DefaultValue(False)> _
    Public Property LoadClear() As Boolean = False

    ''' <summary>
    ''' 入力エリアとなるパネルをアプリケーションでの入力順に設定してください。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(True)> _
    <Category("Extend - 初期化")> _
    <Description("入力エリアとなるパネルをアプリケーションでの入力順に設定してください。")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property InputAreaPanels() As List(Of InputAreaPanelsSetting) = New List(Of InputAreaPanelsSetting)

#End Region

#Region "   --- 動作設定"

    Public Enum EscKeyActionList
        None
        CloseNoMessage
    End Enum

    ''' <summary>
    ''' Read in OnKeyPress through its backing field; CloseNoMessage closes only when Esc is pressed
    ''' with no Ctrl, Alt or Shift held.
    ''' </summary>
    <Category("Extend - 動作")> _
  <Browsable(True)> _
  <Description("Escキーが押された場合の動作を設定します。")> _
  <DefaultValue(GetType(EscKeyActionList), "None")> _
  Public Property EscKeyAction() As EscKeyActionList = EscKeyActionList.None

    ''' <summary>
    ''' When True, ProcessCmdKey swallows F10 so the system menu is never activated and raises the
    ''' form's own KeyDown or KeyUp instead.
    ''' </summary>
    <Browsable(True)> _
   <DefaultValue(True)> _
   <Category("Extend - 動作")> _
   <Description("F10でWindows標準のメニュー呼び出しを無効化する場合はTrueを設定します。")> _
  Public Property EscKeyF10() As Boolean = True

    ''' <summary>
    ''' The wait cursor is set at the start of OnLoad and put back to the default both at the end of
    ''' OnLoad and at the end of OnShown.
    ''' </summary>
    <Browsable(True)> _
         <DefaultValue(True)> _
         <Category("Extend - 動作")> _
         <Description("フォームが表示されるまでにカーソルを砂時計にする場合はTrueを設定します。")> _
     Public Property ShowWaitCursor() As Boolean = True

    '閉じる動作をキャンセルする場合は、Userで指定されている。
    Private _cancelUserClose As Boolean = False

    ''' <summary>
    ''' Only blocks closes that start while _isUserClose is True; the Close method of this class
    ''' sets that flag to False first, so code-driven closes still go through.
    ''' </summary>
    <Browsable(True)> _
     <DefaultValue(False)> _
     <Category("Extend - 動作")> _
     <Description("ユーザーがオペレーションなどでフォームを閉じることをキャンセルする場合はTrueを設定します")> _
    Public Property CancelUserClose() As Boolean
        Get
            Return _cancelUserClose
        End Get
        Set(ByVal value As Boolean)

            _cancelUserClose = value
        End Set
    End Property

    '<summary>
    'Modified のチェック方法を取得または設定します。
    'Modified は、画面を閉じる場合とクリアボタンに設定されたボタンを押されたタイミングで動作します
    '</summary>
    <Category("Extend - 動作")> _
      <Browsable(True)> _
      <Description("Modifiedのチェック動作を設定します。Modifiedは、画面を閉じる場合とクリアボタンに設定されたボタンを押されたタイミングで動作します")> _
    <DefaultValue(GetType(UserModifiedModeList), "None")> _
    Public Property UserModifiedMode() As UserModifiedModeList = UserModifiedModeList.None

    ''' <summary>
    ''' While True, the Enter and CellEnter tooltip handlers return early, letting callers move
    ''' focus through erroneous controls without popups; leaving and SetErrored still hide popups.
    ''' </summary>
    Private _suspendEnterErrorToolTip As Boolean = False
    <Browsable(False)> _
      <Category("Extend - 動作")> _
    Public Property SuspendEnterErrorToolTip() As Boolean
        Get
            Return _suspendEnterErrorToolTip
        End Get
        Set(ByVal value As Boolean)
            _suspendEnterErrorToolTip = value
        End Set
    End Property

    'Ownerを非表示する処理
    Protected Friend Property IsOwnerHide() As Boolean = False

#End Region

#Region "   --- 検索機能補助設定"

    ''' <summary>
    ''' Together with the three modifier flags below, IsMustControlSearch compares this against the
    ''' key code last seen in OnKeyDown; with the defaults the chord is Ctrl+F with Alt and Shift
    ''' up.
    ''' </summary>
    Private _controlSearchKey As Keys = Keys.F

    <Category("Extend - 検索")> _
<Description("各コントロールで使用する検索画面の呼び出しキーを設定します。")> _
<DefaultValue(GetType(System.Windows.Forms.Keys), "F")> _
<Browsable(True)> _
    Public Property ControlSearchKey() As Keys
        Get
            Return _controlSearchKey
        End Get
        Set(ByVal value As Keys)
            _controlSearchKey = value
        End Set
    End Property

    Private _controlSearchUseCtrlKey As Boolean = True

    <Browsable(True)> _
  <DefaultValue(True)> _
  <Category("Extend - 検索")> _
  <Description("各コントロールで使用する検索画面の呼び出し補助キー(Ctrl)を使用する場合はTrueを設定します。")> _
    Public Property ControlSearchUseCtrlKey() As Boolean
        Get
            Return _controlSearchUseCtrlKey
        End Get
        Set(ByVal value As Boolean)
            _controlSearchUseCtrlKey = value
        End Set
    End Property

    Private _controlSearchUseAltKey As Boolean = False

    <DefaultValue(False)> _
    <Browsable(True)> _
     <Category("Extend - 検索")> _
     <Description("各コントロールで使用する検索画面の呼び出し補助キー(Alt)を使用する場合はTrueを設定します。")> _
    Public Property ControlSearchUseAltKey() As Boolean
        Get
            Return _controlSearchUseAltKey
        End Get
        Set(ByVal value As Boolean)
            _controlSearchUseAltKey = value
        End Set
    End Property

    Private _controlSearchUseShiftKey As Boolean = False

    <Description("各コントロールで使用する検索画面の呼び出し補助キー(Shift)を使用する場合はTrueを設定します。")> _
   <DefaultValue(False)> _
    <Browsable(True)> _
    <Category("Extend - 検索")> _
    Public Property ControlSearchUseShiftKey() As Boolean
        Get
            Return _controlSearchUseShiftKey
        End Get
        Set(ByVal value As Boolean)
            _controlSearchUseShiftKey = value
        End Set
    End Property

#End Region

#Region "   --- その他"

    Private _waitWinSetting As New WaitWindowSetting

    <Category("Extend - その他")> _
      <Browsable(True)> _
      <Description("標準で使用する待ちサブ画面の設定です。")> _
     <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property WaitWinSetting() As WaitWindowSetting
        Get
            Return _waitWinSetting
        End Get
    End Property

    <Browsable(False)> _
     Public Property SharedInfo() As SharedInformationBase = Nothing

#End Region

#End Region

#Region "エラーチェック"

    ''' <summary>
    ''' Shared error list filled by every MyErrorAdd overload and handed to the error dialog; it
    ''' keeps growing until MyErrorClear replaces it.
    ''' </summary>
    Private _myErrList As List(Of FormErrorInfo) = New List(Of FormErrorInfo)

    ''' <summary>
    ''' Holds only the first non-Nothing control passed to MyErrorAdd since the last clear;
    ''' MyErrorShow moves focus there after the dialog closes.
    ''' </summary>
    Private _myErrFocusControl As Control = Nothing

    ''' <summary>
    ''' エラーメッセージを削除します。
    ''' </summary>
    Public Sub MyErrorClear()
        ' A new list is assigned rather than the old one cleared, so a list already handed to an
        ' error dialog is left as it was.
        Me._myErrList = New List(Of FormErrorInfo)
        Me._myErrFocusControl = Nothing
    End Sub

    ''' <summary>
    ''' The result reflects the whole shared list, so errors added by MyErrorAdd before this call
    ''' also make it return False; call MyErrorClear first for a check of this group alone.
    ''' </summary>
    Public Function MyErrorCheck(ByVal grp As Control) As Boolean
        Me._isNowMyErrorChecking = True
        Try
            MyClassErrorCheck(grp)
        Finally
            Me._isNowMyErrorChecking = False
        End Try

        If Me._myErrList.Count > 0 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Unlike MyErrorCheck this runs no checks; it only reports whether the shared list holds any
    ''' message.
    ''' </summary>
    Public Function IsMyError() As Boolean
        If Me._myErrList.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Sub MyErrorShow()

        ' The dialog is modal, so focus restoration and clearing below happen only after the user
        ' closes it.
        Using frm = New MyErrorView
            frm.ErrorDataSource = Me._myErrList
            frm.ShowDialog()
            frm.Close()

            ' Text is selected after focusing so typing replaces the bad value; a DropDownList
            ' combo has no editable text, hence the style check.
            If Me._myErrFocusControl IsNot Nothing Then
                Me._myErrFocusControl.Focus()
                If TypeOf (Me._myErrFocusControl) Is TextBox Then
                    CType(Me._myErrFocusControl, TextBox).SelectAll()
                ElseIf TypeOf Me._myErrFocusControl Is ComboBox Then
                    Dim combo = CType(Me._myErrFocusControl, ComboBox)
                    If combo.DropDownStyle <> ComboBoxStyle.DropDownList Then
                        combo.SelectAll()
                    End If
                End If
            End If
            ' Clearing happens inside the Using block after focus is set, so each call shows a
            ' list once and the next check starts empty.
            MyErrorClear()

        End Using
    End Sub

    Public Sub ErrorPopupHide()
        Me._errorToolTip.PopupHide()
    End Sub

    ''' <summary>
    ''' メッセージを追加します。
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <remarks></remarks>
    Public Sub MyErrorAdd(ByVal msg As String, ByVal focus As Control)

        ' The literal two-character sequence backslash-n is removed from the message, so the
        ' marker inserted by the subMsg overload disappears and "a" with subMsg "b" ends up as
        ' "a(b)".
        Dim info As New FormErrorInfo()
        info.Msg = msg.Replace("\n", "")
        Me._myErrList.Add(info)

        ' Later additions never replace the focus target, so the first reported error wins; a
        ' Nothing focus leaves the slot open for the next call.
        If Me._myErrFocusControl Is Nothing Then
            Me._myErrFocusControl = focus
        End If
    End Sub

    Public Sub MyErrorAdd(ByVal msg As String, ByVal subMsg As String, ByVal focus As Control)
        MyErrorAdd(msg & "\n(" & subMsg & ")", focus)
    End Sub

    ''' <summary>
    ''' The control must implement both IInputControl and IInputError or the casts throw. The item
    ''' name is appended in brackets, so error "必須" on item "氏名" gives "必須[ 氏名 ]".
    ''' </summary>
    Public Sub MyErrorAdd(ByVal ctl As Control)
        Dim itemName = CType(ctl, IInputControl).ControlSetting.ViewItemName
        Dim errMsg = CType(ctl, IInputError).ErrorInfo.ErrorMessage.Replace("\n", "")
        ' A date control whose error text is empty adds nothing; other control types are added
        ' even with an empty message.
        If TypeOf (ctl) Is DateControlExBase Then
            If errMsg.Length = 0 Then
                Return
            End If
        End If
        Me.MyErrorAdd(errMsg & "[ " & itemName & " ]", ctl)
    End Sub

    'Grid
    Public Sub MyErrorAddGridCell(ByVal dgv As DataGridViewExBase)
        ' Adds one message per cell key in the grid's cell error dictionary; the grid itself, not
        ' the cell, becomes the focus target.
        For Each cell In dgv.CellErrorInfoList.Keys
            MyErrorAddGridCell(dgv, cell)
        Next
    End Sub

    Public Sub MyErrorAddGridCell(ByVal dgv As DataGridViewExBase, ByVal cell As DataGridViewCell)
        ' Cells with no recorded error are ignored, so callers may pass any cell.
        If Not dgv.CellErrorInfoList.ContainsKey(cell) Then
            Exit Sub
        End If

        Dim msg As New StringBuilder
        ' Builds message, grid item name, column header and a one-based row number; error "必須です"
        ' in column "数量" of row index 2 on grid "明細" gives "必須です[ 明細 - 数量 ] (3行目)".
        msg.Append(dgv.CellErrorInfoList(cell).ErrorMessage.Replace("\n", ""))
        msg.Append("[ ").Append(dgv.ViewItemName).Append(" - ")
        msg.Append(dgv.Columns(cell.ColumnIndex).HeaderText).Append(" ]")
        msg.Append(" (").Append(cell.RowIndex + 1).Append("行目)")
        MyErrorAdd(msg.ToString, dgv)
    End Sub

    Public Sub MyErrorAddGridCell(ByVal dgv As DataGridViewExBase, ByVal colIndex As Integer, ByVal rowIndex As Integer)
        MyErrorAddGridCell(dgv, dgv(colIndex, rowIndex))
    End Sub


    Public Sub MyErrorAddGridCell(ByVal dgv As DataGridViewExBase, ByVal colName As String, ByVal rowIndex As Integer)
        MyErrorAddGridCell(dgv, dgv(colName, rowIndex))
    End Sub

    Public Sub MyErrorAddGridRow(ByVal dgv As DataGridViewExBase)
        ' Same as the cell version but keyed on rows of the grid's row error dictionary.
        For Each row In dgv.RowErrorInfoList.Keys
            MyErrorAddGridRow(dgv, row)
        Next
    End Sub

    Public Sub MyErrorAddGridRow(ByVal dgv As DataGridViewExBase, ByVal row As DataGridViewRow)
        If Not dgv.RowErrorInfoList.ContainsKey(row) Then
            Exit Sub
        End If

        Dim msg As New StringBuilder
        msg.Append(dgv.RowErrorInfoList(row).ErrorMessage.Replace("\n", ""))
        msg.Append("[ ").Append(dgv.ViewItemName).Append(" ]")
        ' Index + 1 turns the zero-based row index into the row number shown to the user.
        msg.Append(" (").Append(row.Index + 1).Append("行目)")
        MyErrorAdd(msg.ToString, dgv)
    End Sub

    Public Sub MyErrorAddGridRow(ByVal dgv As DataGridViewExBase, ByVal rowIndex As Integer)
        MyErrorAddGridRow(dgv, dgv.Rows(rowIndex))
    End Sub

    Public Sub MyErrorAddGridAll(ByVal dgv As DataGridViewExBase)
        ' Whole-grid messages carry only the grid's item name, with no column or row part.
        For Each msg In dgv.GridErrorInfo.ErrorMessageList
            MyErrorAdd(msg.Replace("\n", "") & "[ " & dgv.ViewItemName & " ]", dgv)
        Next
    End Sub

#End Region

#Region "   --- フォーカス制御"

    ''' <summary>
    ''' Focuses the control that GetFocusControlTop picks, selecting its text as MyErrorShow does;
    ''' returns False when nothing in the container can take focus, otherwise the result of Focus.
    ''' </summary>
    Public Function FocusControlTop(ByVal cont As Control) As Boolean
        Dim ctrl = Me.GetFocusControlTop(cont)
        If ctrl Is Nothing Then
            Return False
        End If

        Dim myRet = ctrl.Focus()

        If TypeOf (ctrl) Is TextBox Then
            CType(ctrl, TextBox).SelectAll()
        ElseIf TypeOf ctrl Is ComboBox Then
            Dim combo = CType(ctrl, ComboBox)
            If combo.DropDownStyle <> ComboBoxStyle.DropDownList Then
                combo.SelectAll()
            End If
        End If

        Return myRet
    End Function


    ''' <summary>
    ''' Sets ActiveControl instead of calling Focus, which also works while the form is still
    ''' loading and not yet visible; OnLoad uses it for that reason.
    ''' </summary>
    Public Sub ActiveControlTop(ByVal cont As Control)

        Dim ctrl = Me.GetFocusControlTop(cont)
        If ctrl Is Nothing Then
            Exit Sub
        End If
        Me.ActiveControl = ctrl
    End Sub


    ''' <summary>
    ''' 指定されたエリア内のフォーカス制御出来るコントロールの一番上を取得します。
    ''' </summary>
    ''' <param name="cont"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFocusControlTop(ByVal cont As Control) As Control
        ' An empty container has no candidate, and GetNextControl needs a starting child.
        If cont.Controls.Count <= 0 Then
            Return Nothing
        End If

        Dim firstCtrl = cont.Controls(0)
        If firstCtrl Is Nothing Then
            Return Nothing
        End If

        ' Walks backward in tab order from the first child until GetNextControl returns Nothing;
        ' each focusable control found overwrites the candidate, so the one kept is the earliest
        ' in tab order before that child.
        Dim work = firstCtrl
        Dim firstSortOrderControl As Control = Nothing
        Do While work IsNot Nothing
            work = cont.GetNextControl(work, False)
            If IsSetFocus(work) Then
                firstSortOrderControl = work
            End If
        Loop

        If firstSortOrderControl IsNot Nothing Then
            Return firstSortOrderControl
        End If

        ' If nothing precedes the first child, the child itself is tried next, then the forward
        ' walk returns the first focusable control after it.
        If IsSetFocus(firstCtrl) Then
            Return firstCtrl
        End If


        work = firstCtrl

        Do While work IsNot Nothing
            work = cont.GetNextControl(work, True)
            If IsSetFocus(work) Then
                Return work
            End If
        Loop

        Return Nothing
    End Function

#End Region

#Region "   --- 入力値クリア制御"

    ''' <summary>
    ''' Raised before and after MyControlClear; a Clearing handler that sets Cancel stops both the
    ''' clear and the Cleared event.
    ''' </summary>
    Public Event MyControlClearing(ByVal sender As Object, ByVal e As MyControlClearingEventArgs)
    Public Event MyControlCleared(ByVal sender As Object, ByVal e As MyControlClearedEventArgs)

    'Frame内の入力コントロールの初期化を行います。
    Public Sub MyControlClear(ByVal grp As Control)

        '事前イベント
        Dim arg As New MyControlClearingEventArgs( _
                                            ControlClearMode.UserCall, _
                                            grp)
        RaiseEvent MyControlClearing(Me, arg)
        If arg.Cancel = True Then
            Exit Sub
        End If
        ' The clear runs children first and calls ControlClear on every IControlClear in the tree
        ' below grp, but not on grp itself.
        MyClassControlClear(grp)

        '事後イベント
        Dim eventArgs As New MyControlClearedEventArgs( _
                                              ControlClearMode.UserCall, _
                                              grp)

        RaiseEvent MyControlCleared(Me, eventArgs)

    End Sub

#End Region

#Region "   --- Owner非表示フォームの呼び出し"

    ''' <summary>
    ''' 呼び出し元フォームを非表示にし、自身をモーダル表示します。
    ''' </summary>
    ''' <param name="owner">自身のオーナーであるフォームを指定します。</param>
    ''' <remarks></remarks>
    Public Function ShowDialogHide(ByVal owner As FormExBase) As DialogResult
        ' IsOwnerHide tells OnLoad to hide the owner once the dialog is loading; the Finally makes
        ' the owner visible again however the dialog ends, including when ShowDialog throws.
        Try
            Me.IsOwnerHide = True
            Return Me.ShowDialog(owner)
        Finally
            owner.Visible = True
        End Try

    End Function

#End Region

#Region " --- キーボードイベントの発生"

    ''' <summary>
    ''' Calls the base OnKeyDown directly, so the override in this class is skipped and the key is
    ''' not recorded for the search check.
    ''' </summary>
    Public Sub PerformKeyDown(ByVal keyData As System.Windows.Forms.Keys)
        Dim e As New KeyEventArgs(keyData)
        MyBase.OnKeyDown(e)

    End Sub

    ''' <summary>
    ''' Goes to the base handler, bypassing the Esc and search handling in this class's OnKeyPress.
    ''' </summary>
    Public Sub PerformKeyPress(ByVal keyChar As Char)
        Dim e As New KeyPressEventArgs(keyChar)
        MyBase.OnKeyPress(e)
    End Sub


    ''' <summary>
    ''' Raises the form's KeyUp with the given key data and no real keyboard input.
    ''' </summary>
    Public Sub PerformKeyUp(ByVal keyData As System.Windows.Forms.Keys)
        Dim e As New KeyEventArgs(keyData)
        MyBase.OnKeyUp(e)
    End Sub

#End Region

#Region " --- 入力エリアパネル切り替え"

    ''' <summary>
    ''' Raised after a move by the Back, Next and First methods with the panel that is now enabled.
    ''' </summary>
    Public Event InputAreaMoved(ByVal sender As Object, ByVal e As InputAreaMovedEventArgs)

    ''' <summary>
    '''  1頁前の入力エリアに戻る
    ''' </summary>
    ''' <remarks>戻る先のコントロールもクリアされます。現在のコントロール内のクリアは行われません。</remarks>
    Public Sub InputAreaMoveBack()

        ' Scans from the last panel down, so the active panel is taken to be the highest-indexed
        ' one that is enabled and visible.
        For ii = _inputAreaPanels.Count - 1 To 0 Step -1
            Dim pnl = _inputAreaPanels(ii).InputPanel

            If pnl.Enabled = True AndAlso pnl.Visible = True Then
                ' The panel being left is cleared here; the panel moved back to is not.
                Me.MyControlClear(pnl)

                ' On the first panel there is nowhere to go back to, so the method only clears it
                ' and refocuses its top control.
                If ii = 0 Then
                    Me.FocusControlTop(pnl)
                    Exit For
                Else
                    ' The previous panel is enabled before focusing because IsSetFocus rejects
                    ' disabled controls; the current panel is disabled only after focus has left
                    ' it. With three panels and index 1 active, index 0 becomes active and index 1
                    ' disabled.
                    _inputAreaPanels(ii - 1).InputPanel.Enabled = True
                    Me.FocusControlTop(_inputAreaPanels(ii - 1).InputPanel)
                    pnl.Enabled = False
                    InputAreaSetupButtons(Me, _inputAreaPanels(ii - 1).InputPanel)

                    RaiseEvent InputAreaMoved(Me, New InputAreaMovedEventArgs(_inputAreaPanels(ii - 1).InputPanel))
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 1頁進む
    ''' </summary>
    ''' <remarks>移動先のコントロール内のクリアは行われません。現在のコントロールもクリアされません。</remarks>
    Public Sub InputAreaMoveNext()

        For ii = _inputAreaPanels.Count - 1 To 0 Step -1
            Dim pnl = _inputAreaPanels(ii).InputPanel

            If pnl.Enabled = True AndAlso pnl.Visible = True Then

                ' When the last panel is already active there is no next panel, so nothing changes
                ' and no event is raised.
                If ii = _inputAreaPanels.Count - 1 Then
                    'どうにもならないとき
                    Exit For
                Else
                    ' Enable, focus, then disable, in the same order as InputAreaMoveBack; button
                    ' states are then taken from the new panel's settings.
                    _inputAreaPanels(ii + 1).InputPanel.Enabled = True
                    Me.FocusControlTop(_inputAreaPanels(ii + 1).InputPanel)
                    pnl.Enabled = False
                    InputAreaSetupButtons(Me, _inputAreaPanels(ii + 1).InputPanel)

                    RaiseEvent InputAreaMoved(Me, New InputAreaMovedEventArgs(_inputAreaPanels(ii + 1).InputPanel))
                    Exit For
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' 1頁目に移動します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InputAreaMoveFirst(ByVal isClear As Boolean)

        ' Clearing covers the whole form, not only the panels, and happens even when no panels are
        ' configured.
        If isClear Then
            Me.MyControlClear(Me)
        End If

        If _inputAreaPanels.Count <= 0 Then
            Exit Sub
        End If

        Dim pnl = _inputAreaPanels(0).InputPanel
        Dim beforEnabled = False

        If pnl.Enabled = False Then
            beforEnabled = True
        End If
        ' The first panel must be enabled before FocusControlTop, which only picks enabled
        ' controls.
        pnl.Enabled = True

        Me.FocusControlTop(pnl)
        InputAreaSetupButtons(Me, pnl)

        ' Every panel after the first is disabled, whatever state it was in.
        For ii = 1 To _inputAreaPanels.Count - 1
            _inputAreaPanels(ii).InputPanel.Enabled = False
        Next

        RaiseEvent InputAreaMoved(Me, New InputAreaMovedEventArgs(pnl))
    End Sub

    ''' <summary>
    ''' Each listed control's IsControlClear flag is inverted for the duration of the clear and
    ''' inverted back afterwards; a control listed twice is flipped twice and keeps its flag during
    ''' the clear.
    ''' </summary>
    Public Sub InputAreaMoveFirst(ByVal noClearControls As List(Of IControlClear))

        For Each noClear In noClearControls
            noClear.IsControlClear = Not noClear.IsControlClear
        Next

        ' If the clear throws, the second loop is not reached and the flags stay inverted.
        Me.InputAreaMoveFirst(True)

        For Each noClear In noClearControls
            noClear.IsControlClear = Not noClear.IsControlClear
        Next

    End Sub

    ''' <summary>
    ''' Called from OnLoad outside design mode; puts the panels in their start state and sets
    ''' buttons for the first panel without moving focus or raising InputAreaMoved.
    ''' </summary>
    Public Sub InputAreaInit()
        For ii = 0 To _inputAreaPanels.Count - 1
            ' A Nothing entry in the list throws here, unlike in the GetActiveInputArea methods,
            ' which skip such entries.
            Dim pnl As PanelExBase = _inputAreaPanels(ii).InputPanel
            If ii = 0 Then
                pnl.Enabled = True
                InputAreaSetupButtons(Me, pnl)
            Else
                pnl.Enabled = False
            End If
        Next

    End Sub

    ''' <summary>
    '''  有効かつ表示されている入力エリアパネルを取得します。
    ''' </summary>
    ''' <returns></returns>
    '''<remarks>有効な入力エリアがない場合はNothingが返ります。</remarks>
    Public Function GetActiveInputArea() As PanelExBase

        ' Returns the lowest-indexed enabled, visible panel, skipping Nothing entries and panels;
        ' the Move methods search from the end instead, so the two agree only when one panel is
        ' enabled.
        If _inputAreaPanels.Count = 0 Then
            Return Nothing
        End If

        For ii = 0 To _inputAreaPanels.Count - 1
            Dim setting As InputAreaPanelsSetting = _inputAreaPanels(ii)
            If setting Is Nothing Then
                Continue For
            End If
            If setting.InputPanel Is Nothing Then
                Continue For
            End If
            If setting.InputPanel.Enabled = False Then
                Continue For
            End If
            If setting.InputPanel.Visible = False Then
                Continue For
            End If
            Return setting.InputPanel
        Next

        Return Nothing
    End Function

    ''' <summary>
    '''  有効かつ表示されている入力エリアパネルの設定を取得します。
    ''' </summary>
    ''' <returns></returns>
    '''<remarks>有効な入力エリアがない場合はNothingが返ります。</remarks>
    Public Function GetActiveInputAreaSetting() As InputAreaPanelsSetting

        ' Same scan as GetActiveInputArea but returns the setting, which the closing check needs
        ' for IsUserModifiedTarget.
        If _inputAreaPanels.Count = 0 Then
            Return Nothing
        End If

        For ii = 0 To _inputAreaPanels.Count - 1
            Dim setting As InputAreaPanelsSetting = _inputAreaPanels(ii)
            If setting Is Nothing Then
                Continue For
            End If
            If setting.InputPanel Is Nothing Then
                Continue For
            End If
            If setting.InputPanel.Enabled = False Then
                Continue For
            End If
            If setting.InputPanel.Visible = False Then
                Continue For
            End If
            Return setting
        Next

        Return Nothing
    End Function

#End Region

#Region " --- コントロールModifiedのチェック"

    ''' <summary>
    ''' 指定されたコントロールにModifiedフラグが設定されているかチェックする。
    ''' </summary>
    ''' <param name="grp"></param>
    ''' <returns></returns>
    Public Function MyControlUserModified(ByVal grp As Control) As Boolean
        ' Checks the control's own flag and then recurses into its children, except into
        ' UserControls, which are treated as a single item; returns at the first modified control.
        For Each ctrl As Control In grp.Controls
            If TypeOf (ctrl) Is IUserModified Then
                If CType(ctrl, IUserModified).UserModified = True Then
                    Return True
                End If
            End If

            If Not TypeOf ctrl Is UserControl AndAlso ctrl.Controls.Count > 0 Then
                If MyControlUserModified(ctrl) = True Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    Public Enum UserModifiedMsgList
        ClearMsg
        CloseMsg
    End Enum

    Public Enum UserModifiedModeList
        None                        '基本的に動作させない
        CheckWithDefaultNoButton    'メッセージを表示してデフォルトをNOボタンに設定する
        CheckWithDefaultYesButton   'メッセージを表示してデフォルトをYESボタンに設定する
    End Enum


    ''' <summary>
    ''' Returns True when the close or clear should be stopped: False when nothing is modified, and
    ''' after the prompt False on OK and True on Cancel.
    ''' </summary>
    Public Function MyControlUserModified(ByVal grp As Control, ByVal msgList As UserModifiedMsgList) As Boolean

        If MyControlUserModified(grp) = False Then
            Return False
        End If

        Dim sb As New StringBuilder

        Select Case msgList
            Case UserModifiedMsgList.ClearMsg
                sb.Append("画面の内容が変更されています。").AppendLine()
                sb.Append("入力された内容をクリアしてもよろしいですか？")
                Exit Select
            Case UserModifiedMsgList.CloseMsg
                sb.Append("画面の内容が変更されています。").AppendLine()
                sb.Append("画面を閉じてもよろしいですか？")
        End Select

        ' OK is the default for None and CheckWithDefaultYesButton; only CheckWithDefaultNoButton
        ' makes Cancel (Button2) the default.
        Dim mbdDefaul = MessageBoxDefaultButton.Button1

        If Me._userModifiedMode = UserModifiedModeList.CheckWithDefaultNoButton Then
            mbdDefaul = MessageBoxDefaultButton.Button2
        End If

        Dim result = MessageBox.Show(sb.ToString, "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, mbdDefaul)

        If result = Windows.Forms.DialogResult.OK Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Walks the tree with the same UserControl rule as the check, resetting every modified flag so
    ''' the next check starts clean.
    ''' </summary>
    Public Sub MyControlUserModifiedReset(ByVal grp As Control)

        For Each ctrl As Control In grp.Controls
            If TypeOf (ctrl) Is IUserModified Then
                CType(ctrl, IUserModified).UserModifiedReset()
            End If

            If Not TypeOf ctrl Is UserControl AndAlso ctrl.Controls.Count > 0 Then
                MyControlUserModifiedReset(ctrl)
            End If
        Next
    End Sub

#End Region

#Region " --- コントロール値の保存と復元 - Private"

    '<summary>
    '独自管理ファイルのコントロール値を読み込む。
    '</summary>
    '<param name="control"></parameter>
    '<returns>存在しない場合はNothingが返ります。</returns>
    Protected Friend Function ControlValueRead(ByVal iManagement As IControlValueManagement) As String

        ' SharedInfo must be set before this is called, since its path is read without a null
        ' check; a missing file returns Nothing without building a key.
        If System.IO.File.Exists(Me.SharedInfo.ControlValueManagementPath) = False Then
            Return Nothing
        End If

        'パス生成
        Dim key = Me.ControlValueCreateNodeKey(iManagement)
        Return SharedIO.SimpleXmlDocumentRead(Me.SharedInfo.ControlValueManagementPath, key.ToString(), Nothing)

    End Function

    '<summary>
    '独自管理ファイルに値を保存する(常に保存する)
    '</summary>
    '<param name="control"></parameter>
    '<param name="value"></parameter>
    Protected Friend Sub ControlValueWrite(ByVal iManagement As IControlValueManagement, ByVal value As String)

        'パス生成
        Dim key = Me.ControlValueCreateNodeKey(iManagement)

        ' The value is written whatever it is, Nothing included; the overload below decides what
        ' to do with Nothing first.
        SharedIO.SimpleXmlDocumentWrite(Me.SharedInfo.ControlValueManagementPath, key.ToString, value, True, True)

    End Sub

    '<summary>
    '独自管理ファイルに値を保存する(Null値を保存できない)
    '</summary>
    '<param name="control"></parameter>
    '<param name="value"></parameter>
    '<param name="isNullWrite">Null値が対象の場合はNothingが設定されます</param>
    Protected Friend Sub ControlValueWrite(ByVal iManagement As IControlValueManagement, ByVal value As String, ByVal isNullWrite As Boolean)

        ' With isNullWrite False a Nothing value leaves the file untouched; with True an empty
        ' string is written in its place.
        If value Is Nothing Then
            If isNullWrite = False Then
                Exit Sub
            Else
                value = ""
            End If
        End If

        Me.ControlValueWrite(iManagement, value)

    End Sub

    ''' <summary>
    ''' 独自管理ファイルのパスの生成をします。(IO)
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function ControlValueCreateNodeKey(ByVal iManagement As IControlValueManagement) As String

        'パス生成
        Dim key As New Text.StringBuilder

        ' UniqueKey joins the form name and the control name, so control "txtCode" on form "Form1"
        ' gives "Form1.txtCode". OriginalKey uses the control's own key and throws when it is
        ' empty; any other value leaves the key empty.
        Select Case iManagement.ControlValueAccessKey
            Case ControlValueAccessKeyList.UniqueKey
                key.Append(Me.Name)
                key.Append(".")
                ' The cast assumes the IControlValueManagement implementer is a Control.
                key.Append(CType(iManagement, Control).Name)
                Exit Select
            Case ControlValueAccessKeyList.OriginalKey
                If String.IsNullOrEmpty(iManagement.ControlValueOriginalKey) Then
                    Throw New BaseException("[ ControlValueAccessKey = OriginalKey ]が指定されている場合は、ControlValueOriginalKeyに値を設定する必要があります。", False)
                End If
                key.Append(iManagement.ControlValueOriginalKey)
                Exit Select
        End Select
        Return key.ToString
    End Function

#End Region

#Region " --- フォームのユーザークロース時の動作設定 "

    ''' <summary>
    ''' ユーザーのオペレーションによってフォームが閉じられるかどうか
    ''' </summary>
    ''' <remarks></remarks>
    Private _isUserClose As Boolean = True

    ''' <summary>
    ''' True from OnShown until Close in this class is called, so FormClosing can tell user-driven
    ''' closes from closes requested by code.
    ''' </summary>
    Public Function IsUserClose() As Boolean
        Return _isUserClose
    End Function

#End Region

#Region " --- キー押し下げを押し上げのタイミングで検索画面を呼び出す"

    'フォーカス移動時にKeyDownイベントが発生された後、KetPressが発生する。
    'ComboBox.DropDow中はSpaceKeyDownは発生しない。
    'しかし、KeyPressは発生するためKeyUpで検索を表示する。
    'KeyUpは押し上げのタイミングで発生すうため、同じ動作を行う可能性がある
    'そのため、KeyDownを捉え、抑し上げ時にそのキーである場合にのみ検索画面を呼び出す

    Private _keyDownChar As Keys = Keys.A


    ''' <summary>
    ''' The key code is saved before the base call so OnKeyPress can tell which key produced the
    ''' character and search only on the configured key.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs)
        '検索画面を出すためのチェックデータ
        Me._keyDownChar = e.KeyCode
        MyBase.OnKeyDown(e)
    End Sub

#End Region

#Region " --- UserControlのイベント"

    ''' <summary>
    ''' Esc handling comes first; with CloseNoMessage the Close of this class is called, which
    ''' clears the user-close flag so CancelUserClose does not block it.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'アクティブコントロールの検索ボタンを表示します 
        If e.KeyChar = ChrW(Keys.Escape) Then
            With My.Computer.Keyboard
                If .AltKeyDown = False AndAlso _
                    .CtrlKeyDown = False AndAlso _
                    .ShiftKeyDown = False Then
                    Select Case Me._escKeyAction
                        Case EscKeyActionList.None
                            '何もしない
                        Case EscKeyActionList.CloseNoMessage
                            Me.Close()
                    End Select
                End If
            End With
        End If

        ' A search control in the active slot is searched only if the chord matches and the
        ' control is enabled, visible and, for a TextBox, not read-only; Handled keeps the
        ' character from reaching the control.
        If TypeOf Me.ActiveControl Is IControlSearch Then
            Dim iSerc = CType(Me.ActiveControl, IControlSearch)
            If Me.IsMustControlSearch(iSerc) AndAlso _
                    Me.ActiveControl.Enabled AndAlso _
                    Me.ActiveControl.Visible AndAlso _
                    (Not TypeOf Me.ActiveControl Is TextBox OrElse Not CType(Me.ActiveControl, TextBox).ReadOnly) Then

                iSerc.ControlSearchExcute()
                e.Handled = True
            End If

        ElseIf TypeOf Me.ActiveControl Is DataGridViewExBase Then
            Dim grid = CType(Me.ActiveControl, DataGridViewExBase)
            If grid.CurrentCell IsNot Nothing Then
                Dim col = grid.Columns(grid.CurrentCellAddress.X)

                ' Search in a grid is allowed when MaxEditRows is under 1, when RowCount is below
                ' MaxEditRows + 1, or when the current row is not the last. With MaxEditRows 3 and
                ' 4 rows, rows 0 to 2 can search and row 3 cannot.
                If grid.MaxEditRows < 1 OrElse _
                    grid.RowCount < grid.MaxEditRows + 1 OrElse _
                    grid.CurrentCell.RowIndex < grid.RowCount - 1 Then


                    ' The column, not the cell, must implement IControlSearch, and the current
                    ' cell must not be read-only.
                    If TypeOf (col) Is IControlSearch Then
                        Dim itemData = CType(col, IControlSearch)
                        If IsMustControlSearch(itemData) Then
                            If grid.CurrentCell.ReadOnly = False Then
                                itemData.ControlSearchExcute()
                                e.Handled = True
                            End If
                        End If

                    End If
                End If
            End If
        End If
        MyBase.OnKeyPress(e)
    End Sub

    ''' <summary>
    ''' Each modifier must match its setting exactly, held or released; with defaults Ctrl+Shift+F
    ''' fails because Shift must be up. The last key down must also equal the search key.
    ''' </summary>
    Private Function IsMustControlSearch(ByVal iSearch As IControlSearch) As Boolean

        If iSearch.ControlSearchMode = ControlSearchModeList.None Then
            Return False
        End If

        If My.Computer.Keyboard.CtrlKeyDown <> Me._controlSearchUseCtrlKey Then
            Return False
        End If

        If My.Computer.Keyboard.AltKeyDown <> Me._controlSearchUseAltKey Then
            Return False
        End If

        If My.Computer.Keyboard.ShiftKeyDown <> Me._controlSearchUseShiftKey Then
            Return False
        End If

        If Me._keyDownChar <> Me._controlSearchKey Then
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Initialisation runs before MyBase.OnLoad, so handlers and label parents are in place before
    ''' the form's Load handlers run; clearing and choosing the active control come after them.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        If Me._showWaitCursor Then
            Cursor.Current = Cursors.WaitCursor
        End If

        Try
            ' Runs in design mode too, so handlers and layout changes also apply inside the
            ' designer; only the panel setup and clearing are skipped there.
            Me.MyClassControlInit(Me)

            If Me.DesignMode = False Then
                Me.InputAreaInit()
            End If

            MyBase.OnLoad(e)
            If Me.DesignMode = False Then

                If _loadClear Then
                    Me.MyControlClear(Me)
                End If

                'ロード時にクリアしない場合にコントロールが無効な場合を想定してアクティプコントロールの設定を行う
                Me.ActiveControlTop(Me)

            End If

            '呼び出し元が非表示の必要がある場合
            If Me.IsOwnerHide AndAlso Me.Owner IsNot Nothing Then

                ' The flag is reset before hiding the owner, and again in Finally, so a later
                ' plain ShowDialog on this instance does not hide its owner.
                Me.IsOwnerHide = False
                Me.Owner.Visible = False

            End If

        Finally
            If Me._showWaitCursor Then
                Cursor.Current = Cursors.Default
            End If
            Me.IsOwnerHide = False
        End Try

    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)

        Try
            ' From here on a close is treated as user-driven until Close in this class is called.
            Me._isUserClose = True

            '処理をここに入れた方が安定しそう
            If Me.DesignMode = False Then
                If Me._showErrorToolTip Then
                    Me._errorToolTip.ShowInit(Me)
                End If
            End If
            ' A grid that is already in edit mode when shown has its edit ended and restarted with
            ' its text selected.
            If TypeOf Me.ActiveControl Is DataGridView Then
                Dim grid = CType(Me.ActiveControl, DataGridView)
                If grid.CurrentCell IsNot Nothing AndAlso grid.CurrentCell.IsInEditMode Then
                    grid.EndEdit()
                    grid.BeginEdit(True)
                End If
            End If

            MyBase.OnShown(e)

        Finally
            ' Resets the cursor a second time, since showing the form can leave the wait cursor
            ' that OnLoad set.
            If Me._showWaitCursor Then
                Cursor.Current = Cursors.Default
            End If
        End Try

    End Sub

    ''' <summary>
    ''' コマンドキーのカスタマイズ
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Select Case True

            ' With EscKeyF10 on, every F10 message is swallowed by returning True; for the two
            ' message codes below the form's own KeyUp or KeyDown is raised, going to the base
            ' handlers so the search key is not recorded.
            Case Me._escKeyF10 AndAlso
                 keyData = Keys.F10

                Select Case msg.Msg
                    Case &H105
                        MyBase.OnKeyUp(New KeyEventArgs(keyData))
                        Exit Select
                    Case &H104
                        MyBase.OnKeyDown(New KeyEventArgs(keyData))
                        Exit Select
                End Select
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select

        Return True

    End Function


    ''' <summary>
    ''' ダイアログキーのカスタマイズ
    ''' </summary>
    ''' <param name="keyData">キー値</param>
    ''' <returns></returns>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Ctrl+Enter on a ComboBox, with Shift and Alt up, is raised as the form's KeyDown and
        ' consumed instead of being handled as a dialog key.
        If Me.ActiveControl IsNot Nothing AndAlso TypeOf (Me.ActiveControl) Is ComboBox Then
            If (keyData And Keys.KeyCode) = Keys.Enter AndAlso _
                    My.Computer.Keyboard.CtrlKeyDown = True AndAlso _
                    My.Computer.Keyboard.ShiftKeyDown = False AndAlso _
                    My.Computer.Keyboard.AltKeyDown = False Then

                Dim e As New KeyEventArgs(keyData)
                MyBase.OnKeyDown(e)
                Return True

            End If

        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Overloads hides the base method rather than overriding it, so only calls made through this
    ''' class's type clear the user-close flag; closes through a Form reference or the window's
    ''' close box leave it True.
    ''' </summary>
    Public Overloads Sub Close()
        Me._isUserClose = False
        MyBase.Close()
    End Sub

#End Region

#Region " --- エラーツールヒント"

    ''' <summary>
    ''' Hooked to Enter on every IInputError control at load; the control's messages are joined with
    ''' CRLF and shown only when there is at least one.
    ''' </summary>
    Private Sub ErrorToolTipTargetEnter(ByVal sender As Object, ByVal e As EventArgs)
        If Me._suspendEnterErrorToolTip Then
            Exit Sub
        End If
        Dim msg = CType(sender, IInputError).ErrorInfo.GetErrorMessage("" & ControlChars.CrLf, True)
        If msg.Length = 0 Then
            Exit Sub
        End If
        Dim ctrl = CType(sender, Control)
        Me._errorToolTip.ShowPopup(msg, ctrl)

    End Sub

    Private Sub ErrorToolTipTargetLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me._errorToolTip.PopupHide()

    End Sub

    ''' <summary>
    ''' Reads the error text of the cell just entered; popups appear only when the grid holds the
    ''' focus and is not in the middle of its own clear.
    ''' </summary>
    Private Sub ErrorToolTipTargetGridCellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If Me._suspendEnterErrorToolTip Then
            Exit Sub
        End If
        Dim cell = CType(sender, DataGridViewExBase).Item(e.ColumnIndex, e.RowIndex)
        Dim msg = cell.ErrorText
        If msg.Length = 0 Then
            Exit Sub
        End If
        If Me.IsActiveDataGridView(sender) = False Then
            Exit Sub
        End If
        If Me.IsNowControlClearDataGridView(sender) Then
            Exit Sub
        End If

        Dim ctrl = CType(sender, Control)
        Me._errorToolTip.ShowPopup(msg, ctrl, cell)

    End Sub

    Private Sub ErrorToolTipTargetGridCellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Me._errorToolTip.PopupHide()
    End Sub

    ''' <summary>
    ''' Shows the cell's error after an edit fails, under the same focus and clearing conditions as
    ''' cell entry but ignoring SuspendEnterErrorToolTip.
    ''' </summary>
    Private Sub ErrorToolTipTargetGridCellUserEditError(ByVal sender As System.Object, ByVal e As CellUserEditErrorEventArgs)

        Dim msg = e.Cell.ErrorText
        If msg.Length = 0 Then
            Exit Sub
        End If
        If Me.IsActiveDataGridView(sender) = False Then
            Exit Sub
        End If
        If Me.IsNowControlClearDataGridView(sender) Then
            Exit Sub
        End If

        Dim ctrl = CType(sender, Control)

        Me._errorToolTip.ShowPopup(msg, ctrl, e.Cell)
    End Sub

    ''' <summary>
    ''' True when the active control is the grid or one of its parents, or when the grid is the
    ''' active control or one of its parents, as when an editing TextBox inside the grid has focus.
    ''' </summary>
    Private Function IsActiveDataGridView(ByVal sender As Object) As Boolean

        If Me.ActiveControl Is Nothing Then
            Return False
        End If

        Dim toolTipCtrl = CType(sender, Control)

        '自身と一致する場合は含まれるとする
        Dim work As Control = toolTipCtrl
        Do While work IsNot Nothing
            If Me.ActiveControl.Equals(work) Then
                Return True
            End If
            work = work.Parent
        Loop

        '下記の場合は含まれるとする
        '呼び出し元のフォームからの子コントロールがロード時は含まれないためエラーとする
        work = Me.ActiveControl
        Do While work IsNot Nothing
            If sender.Equals(work) Then
                Return True
            End If

            work = work.Parent

        Loop

        Return False

    End Function

    ''' <summary>
    ''' Only DataGridViewExBase reports a clearing state; any other sender counts as not clearing.
    ''' </summary>
    Private Function IsNowControlClearDataGridView(ByVal sender As Object) As Boolean

        If TypeOf sender Is DataGridViewExBase Then
            Return CType(sender, DataGridViewExBase).IsNowControlClear
        End If

        Return False
    End Function

#End Region

#Region " --- 他コントロールの有効/無効/表示/非表示を連動する"

    ''' <summary>
    ''' Hooked at load for every ILinkControl; enabled and visible changes are forwarded to
    ''' SharedControl with the control's link settings.
    ''' </summary>
    Private Sub LinkControlAnyEnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i = CType(sender, ILinkControl)
        SharedControl.LinkEnabledExcute(CType(sender, Control), i.LinkControl)
    End Sub

    Private Sub LinkControlAnyVisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i = CType(sender, ILinkControl)
        SharedControl.LinkEnabledVisible(CType(sender, Control), i.LinkControl)
    End Sub

    ''' <summary>
    ''' Called only for ILinkControl controls, so the ILinkControl cast holds; a control that also
    ''' supports search gets its search icon click wired to each linked LabelExBase.
    ''' </summary>
    Private Sub SetLinkControlSearch(ByVal ctl As Control)
        If Not TypeOf (ctl) Is IControlSearch Then
            Exit Sub
        End If

        Dim controlSearch = CType(ctl, IControlSearch)
        Dim linkSettiong = CType(ctl, ILinkControl).LinkControl

        If linkSettiong Is Nothing Then
            Exit Sub
        End If

        If linkSettiong.Count <= 0 Then
            Exit Sub
        End If

        For Each linkCtlData In linkSettiong
            If linkCtlData.LinkControl Is Nothing Then
                Continue For
            End If

            If TypeOf (linkCtlData.LinkControl) Is LabelExBase Then
                Dim linkLabel = CType(linkCtlData.LinkControl, LabelExBase)
                linkLabel.SetSearchLinkControl(ctl)
                controlSearch.SearchIconClickAddHandler(CType(linkCtlData.LinkControl, LabelExBase))
            End If
        Next

    End Sub

#End Region

#Region " --- 標準クラスのフレーム変換 - Private"

#Region "   --- エラーチェック関連"

    Private Sub MyClassErrorCheck(ByVal grp As Control)

        ' Controls are checked in the order GetTabOrderControls returns, so messages appear in
        ' that order and the first failing control becomes the focus target.
        Dim ctrls = SharedControl.GetTabOrderControls(grp)

        For Each ctrl In ctrls.Values
            If TypeOf (ctrl) Is IInputError Then
                If CType(ctrl, IInputError).ErrorCheck() = False Then
                    MyErrorAdd(ctrl)
                End If
            ElseIf TypeOf (ctrl) Is DataGridViewExBase Then
                Dim grid = CType(ctrl, DataGridViewExBase)

                ' For a failing grid, cell messages are added first, then row messages, then
                ' grid-wide messages.
                If grid.ErrorCheckAll() = False Then

                    'グリッドセルエラー
                    MyErrorAddGridCell(grid)

                    'グリッド行エラー
                    MyErrorAddGridRow(grid)

                    'グリッド全体エラー
                    MyErrorAddGridAll(grid)
                End If
            End If
        Next

    End Sub

#End Region

#Region "   --- コントロールの初期化"

    '<summary>
    'グループコントロールを再帰的にチェクし、入力項目コントロールの設定を行います
    '</summary>
    '<param name="grp"></param>
    Private Sub MyClassControlClear(ByVal grp As Control)

        ' Children are cleared before their parent so a container's ControlClear sees its children
        ' already cleared.
        For Each ctrl As Control In grp.Controls

            'クリアは下位から行います
            If ctrl.Controls.Count > 0 Then
                MyClassControlClear(ctrl)
            End If

            If TypeOf (ctrl) Is IControlClear Then
                CType(ctrl, IControlClear).ControlClear()
            End If

        Next
    End Sub

    Private Sub MyClassControlInit(ByVal grp As Control)

        MyClassControlInit(grp, True, Nothing)
    End Sub

    'ColustomRendertorの設定を行います。
    'chileKeyがある場合は与えられたunitParentコントロールの親となります。
    'そのため事前に生成されている必要がある
    Private Sub MyClassControlInit(ByVal grp As Control, ByVal isFirst As Boolean, ByRef labelParents As List(Of LabelExBase))

        ' The label list is created only on the outermost call and shared by reference with the
        ' recursive calls.
        If isFirst Then
            labelParents = New List(Of LabelExBase)
        End If

        For Each ctrl As Control In grp.Controls

            If ctrl.Controls.Count > 0 Then
                MyClassControlInit(ctrl, False, labelParents)
            End If

            '       「フォーム上」、エラーツールヒント設定がされて且つプロパティがTrueの場合、
            'Coreの場合・・・エラーが発生すると登録したコントロールにツールチップが発生します
            '入力項目コントロールの場合、フォーカス時にイベントを発生します
            '一覧の場合、特殊なエラー発生のため各イベントが必要であればその機体ごとに設定を行う必要があります

            If Me.ShowErrorToolTip Then

                '入力項目の場合
                If TypeOf (ctrl) Is IInputError Then
                    ' Handlers are attached each time this runs; OnLoad is the only caller.
                    AddHandler ctrl.Enter, AddressOf Me.ErrorToolTipTargetEnter
                    AddHandler ctrl.Leave, AddressOf Me.ErrorToolTipTargetLeave

                ElseIf TypeOf (ctrl) Is DataGridViewExBase Then
                    Dim grid = CType(ctrl, DataGridViewExBase)
                    AddHandler grid.Leave, AddressOf ErrorToolTipTargetLeave
                    AddHandler grid.CellEnter, AddressOf ErrorToolTipTargetGridCellEnter
                    AddHandler grid.CellLeave, AddressOf ErrorToolTipTargetGridCellLeave
                    AddHandler grid.CellUserEditError, AddressOf Me.ErrorToolTipTargetGridCellUserEditError

                End If
            End If

            If TypeOf (ctrl) Is ILinkControl Then
                Dim linkControl As ILinkControl = CType(ctrl, ILinkControl)

                AddHandler linkControl.EnabledAnyChanged, AddressOf LinkControlAnyEnabledChanged
                AddHandler linkControl.VisibleAnyChanged, AddressOf LinkControlAnyVisibleChanged

                'リンクコントロール検索がある場合追加を行う
                SetLinkControlSearch(ctrl)
            End If

            ' Labels with a LoadParent are collected rather than moved now, because changing
            ' Parent would alter the Controls collection being enumerated.
            If TypeOf (ctrl) Is LabelExBase Then
                'ロード特、親の決定を行わなければならないコントロール
                'ラベルコントロール
                Dim lbl = CType(ctrl, LabelExBase)
                If lbl.LoadParent IsNot Nothing Then
                    labelParents.Add(lbl)
                End If
            ElseIf TypeOf (ctrl) Is ButtonExBase Then
                'ボタンキーイベント登録
                Dim btn = CType(ctrl, ButtonExBase)
                btn.AddHandlerFormKeyDown()

            ElseIf TypeOf (ctrl) Is DateControlExBase Then
                CType(ctrl, DateControlExBase).MyInit()

            ElseIf TypeOf (ctrl) Is ToolStripExBase Then
                Dim tsExBase = CType(ctrl, ToolStripExBase)

                If tsExBase.UseCustomRenderer Then
                    tsExBase.SetMyRenderer()
                End If

            ElseIf TypeOf (ctrl) Is DataGridViewExBase Then

                Dim grid = CType(ctrl, DataGridViewExBase)
                ' Alignment is applied only where the column's own setting is not NotSet, so
                ' designer styles are otherwise kept; only text columns also set row alignment.
                For cIndex As Integer = 0 To grid.ColumnCount - 1

                    'タイプ:TextBox
                    If TypeOf (grid.Columns(cIndex)) Is DataGridViewColumn.DataGridViewTextBoxColumnExBase Then
                        Dim col = CType(grid.Columns(cIndex), DataGridViewColumn.DataGridViewTextBoxColumnExBase)
                        If col.AlignmentHead <> DataGridViewContentAlignment.NotSet Then
                            col.HeaderCell.Style.Alignment = col.AlignmentHead
                        End If
                        If col.AlignmentRows <> DataGridViewContentAlignment.NotSet Then
                            col.DefaultCellStyle.Alignment = col.AlignmentRows
                        End If

                        'タイプ:Button
                    ElseIf TypeOf (grid.Columns(cIndex)) Is DataGridViewColumn.DataGridViewButtonColumnExBase Then
                        Dim col = CType(grid.Columns(cIndex), DataGridViewColumn.DataGridViewButtonColumnExBase)
                        If col.AlignmentHead <> DataGridViewContentAlignment.NotSet Then
                            col.HeaderCell.Style.Alignment = col.AlignmentHead
                        End If
                        'タイプ:CheckBox
                    ElseIf TypeOf (grid.Columns(cIndex)) Is DataGridViewColumn.DataGridViewCheckBoxColumnExBase Then
                        Dim col = CType(grid.Columns(cIndex), DataGridViewColumn.DataGridViewCheckBoxColumnExBase)
                        If col.AlignmentHead <> DataGridViewContentAlignment.NotSet Then
                            col.HeaderCell.Style.Alignment = col.AlignmentHead
                        End If
                    End If

                Next cIndex

                ' An empty NullValue makes null cells show nothing instead of the default null
                ' display.
                If grid.IsSetBlankDataSourceNullValue Then

                    grid.DefaultCellStyle.NullValue = ""

                End If

                grid.SetMyDefaultCellStyle()

            End If
        Next

        '最初に呼び出された場合にのみ、ラベルの親を決定する
        If isFirst Then
            ' Runs after the whole tree is walked; each label moves under its LoadParent and is
            ' shifted by that parent's Top and Left.
            For Each ctrl In labelParents

                ctrl.Parent = ctrl.LoadParent

                'ロード時の座標を足す
                ctrl.Top += ctrl.LoadParent.Top
                ctrl.Left += ctrl.LoadParent.Left
            Next ctrl
        End If

    End Sub

    '<summary>
    '与えられたコントロールにフォーカスが設定できるかを返します
    '</summary>
    '<param name="ctrl">チェック対象のコントロール</param>
    '<returns></returns>
    Private Function IsSetFocus(ByVal ctrl As Control) As Boolean

        ' Enabled and Visible also reflect disabled or hidden parents, and TabStop False excludes
        ' controls the user cannot tab to.
        If ctrl Is Nothing Then
            Return False
        End If

        If ctrl.Enabled = False Then
            Return False
        End If

        If ctrl.Visible = False Then
            Return False
        End If

        If ctrl.TabStop = False Then
            Return False
        End If

        Return True
    End Function

    Private Sub InputAreaSetupButtons(ByVal grp As Control, ByVal pnl As PanelExBase)

        ' Walks the whole tree under grp; for each ButtonExBase the first setting whose panel has
        ' the same Name as pnl is applied, and buttons with no match keep their state.
        For Each ctrl As Control In grp.Controls
            If ctrl.Controls.Count > 0 Then
                InputAreaSetupButtons(ctrl, pnl)
            End If
            If TypeOf ctrl Is ButtonExBase Then
                Dim btn = CType(ctrl, ButtonExBase)

                If btn.InputAreaSetting IsNot Nothing AndAlso btn.InputAreaSetting.Count > 0 Then
                    For Each setting In btn.InputAreaSetting
                        ' A setting without a panel throws with the button's name and text, even
                        ' when an earlier setting would have matched.
                        If setting.InputAreaPanel Is Nothing Then
                            Dim sb As New System.Text.StringBuilder()
                            sb.Append("ButtonExBase.InputAreaSetting.InputAreaPanelにパネルコントロールが設定されていません。").AppendLine()
                            sb.AppendLine()
                            sb.Append("Name：" & btn.Name).AppendLine()
                            sb.Append("Text：" & btn.Text)

                            Throw New BaseException(sb.ToString, False)
                        End If
                        If setting.InputAreaPanel.Name = pnl.Name Then
                            If setting.IsTextChange Then
                                btn.Text = setting.SetText
                            End If
                            btn.Enabled = setting.SetEnabled
                            btn.Visible = setting.SetVisible
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
    End Sub

#End Region

#End Region

#Region " --- エラープロバイダ機能 "

    ''' <summary>
    ''' Only reacts when error tooltips are enabled: an empty error text hides the popup, and a
    ''' non-empty one is shown only when the erroring control is the active control.
    ''' </summary>
    Private Sub _myErrProvider_SetErrored(ByVal sender As Object, ByVal e As SetErroredEventArgs) Handles _myErrProvider.SetErrored
        '標準からコントロールの拡張の標準設定によるエラープロバイダとエラーツールヒントの表示
        'コントロールごとにエラープロバイダの有無を設定している場合これが動作する必要性があるか調査必要

        If Me.ShowErrorToolTip = False Then
            Exit Sub
        End If

        If e.ErrorText.Length = 0 Then
            Me._errorToolTip.PopupHide()
            Exit Sub
        End If

        If Me.ActiveControl.Equals(e.ErrorControl) = False Then
            Exit Sub
        End If

        Me._errorToolTip.ShowPopup(e.ErrorText, e.ErrorControl)


    End Sub

#End Region

#Region " --- フォームクロースイベント制御"

    'タイプコンストラクタ
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The CancelUserClose check runs first, so a blocked user close never reaches the modified
    ''' prompt.
    ''' </summary>
    Private Sub FormExBase_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me._cancelUserClose AndAlso
             Me._isUserClose Then

            e.Cancel = True
            Exit Sub
        End If

        'コントロールの修正チェック機能
        If Me._userModifiedMode <> UserModifiedModeList.None Then

            ' Only the active input-area panel is checked, and only when its setting marks it as a
            ' modified-check target.
            Dim setting = Me.GetActiveInputAreaSetting

            If setting IsNot Nothing AndAlso _
                setting.IsUserModifiedTarget AndAlso _
                Me.MyControlUserModified(setting.InputPanel, UserModifiedMsgList.CloseMsg) Then

                e.Cancel = True
                Exit Sub

            End If

        End If

        ' The tooltip is disposed only when the close was not cancelled above.
        If Me._errorToolTip IsNot Nothing Then
            Me._errorToolTip.Dispose()
        End If

    End Sub

#End Region

End Class

End Namespace
