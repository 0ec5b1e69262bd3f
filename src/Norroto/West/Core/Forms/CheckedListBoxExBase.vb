' Extends the standard checked list box with a key list kept beside the displayed text, plus input
' validation, automatic clearing, change tracking and linked-control events. ItemAdd and ItemClear
' change Items and _myDataSourceList together, so row i's text and key/data line up; the key
' lookups and check-state reports translate between keys and row indexes through that list.
' DataSourceEx fills both lists by reflection using ValueMemberEx and DisplayMemberEx. ErrorCheck,
' ControlClear and the Enter-key handling report errors through the host form's error provider, so
' the control must sit on a FormExBase. UserModifiedReset stores a snapshot of checked keys, and
' UserModified compares against it.
Imports System.ComponentModel
Imports Norroto.West.Core.Errors
Imports Norroto.West.Core.Intfs
Imports Norroto.West.Core.Utility

Namespace Norroto.West.Core.Forms
    <ToolboxBitmap(GetType(CheckedListBox))> _
    Public Class CheckedListBoxExBase
        Inherits CheckedListBox
        Implements IInputControl, IInputError, IControlClear, IUserModified, ILinkControl

        ''' <summary>
        ''' Chooses what ControlClear does to the items when IsControlClear is True; the default is
        ''' UnCheckedAll.
        ''' </summary>
        Public Enum ClearTypeList
            ''' <summary>
            ''' すべてチェックする
            ''' </summary>
            CheckedAll

            ''' <summary>
            ''' 未チェックにする
            ''' </summary>
            UnCheckedAll

            ''' <summary>
            ''' データソースをクリアする
            ''' </summary>
            DataSourceClear
        End Enum

        ''' <summary>
        ''' Shared input settings; OnKeyPress reads IsMoveEnterKey from here to decide whether Enter
        ''' moves focus.
        ''' </summary>
        Private _myControlSetting As New InputControlSetting
        ''' <summary>
        ''' Turns the Ctrl+A toggle in OnKeyDown on or off.
        ''' </summary>
        Private _keyDownCheckStateChange As Boolean = True
        Private _linkControl As New List(Of LinkControlSetteing)

        ''' <summary>
        ''' Holds the errors from the latest check; ClearErrorItem replaces the whole instance, so a
        ''' reference taken earlier from ErrorInfo does not see later checks.
        ''' </summary>
        Private _errorInfo As New InputErrorInfo
        Private _isMustChecked As Boolean = False
        Private _errorProviderSetting As New Errors.InputErrorProviderSetting
        Private _errorSetting As New Errors.InputErrorSetting

        Private _isControlClear As Boolean = True
        ''' <summary>
        ''' Read only by ControlClear.
        ''' </summary>
        Private _clearTypeList As ClearTypeList = ClearTypeList.UnCheckedAll

        ''' <summary>
        ''' Setting this through DataSourceEx rebuilds the items at once, but the two member names
        ''' below do not, so set them before assigning the data source.
        ''' </summary>
        Private _dataSourceEx As IList = Nothing
        Private _displayMemberEx As String = ""
        Private _valueMemberEx As String = ""

        ''' <summary>
        ''' Checked keys in row order, captured by UserModifiedReset. It starts empty, so before the
        ''' first reset UserModified is True whenever any item is checked.
        ''' </summary>
        Dim _modifiedValue As ArrayList = New ArrayList


        ''' <summary>
        ''' Entry i holds the key and optional data object for Items(i); row-index lookups in both
        ''' directions depend on that alignment.
        ''' </summary>
        Private _myDataSourceList As New Collections.DictionaryList(Of Object, Object)

        <Browsable(True)> _
        <Category("Extend - 動作")> _
        <Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property LinkControl() As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
            Get
                Return _linkControl
            End Get
        End Property

#Region "イベント"

        ' ■----<EnabledAnyChanged>----------------------------------◇
        ''' <summary>
        ''' EnabledAnyChanged イベントのイベントハンドラを表します。
        ''' </summary>
        Public Event EnabledAnyChanged As ILinkControl.EnabledAnyChangedEventHandler Implements ILinkControl.EnabledAnyChanged

        ' ■----<VisibleAnyChanged>----------------------------------◇
        ''' <summary>
        ''' VisibleAnyChanged イベントのイベントハンドラを表します。
        ''' </summary>
        Public Event VisibleAnyChanged As ILinkControl.VisibleAnyChangedEventHandler Implements ILinkControl.VisibleAnyChanged


#End Region
        ''' <summary>
        ''' Shadows only hides the base member, so the linked-control event fires only when Enabled
        ''' is set through a reference of this class; setting it through a Control reference skips
        ''' the event.
        ''' </summary>
        Public Shadows Property Enabled() As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                MyBase.Enabled = value
                ' Raised on every assignment, even when the value does not change.
                OnEnabledAnyChanged(New EventArgs) ' ----<Enabled>----<イベント発生>--- 
            End Set
        End Property
        Public Shadows Property Visible() As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(ByVal value As Boolean)

                MyBase.Visible = value
                OnVisibleAnyChanged(New EventArgs) ' ----<Visible>----<イベント発生>--- 

            End Set
        End Property

        ''' <summary>
        ''' Skipped in design mode, so designer-time property changes never reach EnabledAnyChanged
        ''' subscribers.
        ''' </summary>
        Protected Friend Sub OnEnabledAnyChanged(ByVal e As EventArgs) Implements ILinkControl.OnEnabledAnyChanged
            'デザインモードで呼び出されすぎなので
            If Me.DesignMode Then
                Return
            End If

            RaiseEvent EnabledAnyChanged(Me, e)
        End Sub

        Protected Friend Sub OnVisibleAnyChanged(ByVal e As EventArgs) Implements ILinkControl.OnVisibleAnyChanged
            'デザインモードで呼び出されすぎなので
            If Me.DesignMode Then
                Return
            End If

            RaiseEvent VisibleAnyChanged(Me, e)
        End Sub

        Public Event ErrorChecking As IInputError.ErrorCheckingEventHandler Implements IInputError.ErrorChecking
        Public Event ErrorChecked As IInputError.ErrorCheckedEventHandler Implements IInputError.ErrorChecked


        Public Event KeyPressEnter As IInputControl.KeyPressEnterEventHandler Implements IInputControl.KeyPressEnter
        Public Event ControlClearing As IControlClear.ControlClearingEventHandler Implements IControlClear.ControlClearing
        Public Event ControlCleared As IControlClear.ControlClearedEventHandler Implements IControlClear.ControlCleared

        <DefaultValue(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Browsable(True)> _
        <Description("入力関連のコントロール全般での共通設定を行います。")> _
        <Category("Extend - 動作")> _
        Public ReadOnly Property ControlSetting() As InputControlSetting Implements IInputControl.ControlSetting
            Get
                Return _myControlSetting
            End Get
        End Property

        <Description("[ Ctrl+A ]ですべてチェック／未チェックを行うにはTrueを設定してください。")> _
        <Browsable(True)> _
        <DefaultValue(True)> _
        <Category("Extend - 動作")> _
        Public Property KeyDownCheckStateChange() As Boolean
            Get
                Return _keyDownCheckStateChange
            End Get
            Set(ByVal Value As Boolean)
                _keyDownCheckStateChange = Value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ErrorInfo() As InputErrorInfo Implements IInputError.ErrorInfo
            Get
                Return _errorInfo
            End Get
        End Property

        ''' <summary>
        ''' １つ以上のチェックが必要な場合はTrueに設定してください。
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(False)> _
        <Description("１つ以上のチェック状態が必要な場合はTrueに設定してください。すべて未チェックをエラーとする意味。")> _
        <Category("Extend - エラーチェック")> _
        Public Property IsMustChecked() As Boolean
            Get
                Return _isMustChecked
            End Get
            Set(ByVal value As Boolean)
                _isMustChecked = value
            End Set
        End Property

        <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。")> _
        <Category("Extend - エラーチェック")> _
        Public ReadOnly Property ErrorProviderSetting() As InputErrorProviderSetting
            Get
                Return _errorProviderSetting
            End Get
        End Property

        <Browsable(True)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Description("コントロールで処理するエラー処理(動作など)を指定する場合に設定する内容です。")> _
        <Category("Extend - エラーチェック")> _
        Public ReadOnly Property ErrorSetting() As Errors.InputErrorSetting
            Get
                Return _errorSetting
            End Get
        End Property

        <Browsable(True)> _
        <DefaultValue(True)> _
        <Description("自動でクリア処理を行う場合はTrueを設定します。")> _
        <Category("Extend - 初期化")> _
        Public Property IsControlClear() As Boolean Implements IControlClear.IsControlClear
            Get
                Return _isControlClear
            End Get
            Set(ByVal value As Boolean)
                _isControlClear = value
            End Set
        End Property

        <Browsable(True)> _
        <DefaultValue(GetType(ClearTypeList), "UnCheckedAll")> _
        <Description("自動でクリア処理が行われた場合の動作を設定します")> _
        <Category("Extend - 初期化")> _
        Public Property ClearType() As ClearTypeList
            Get
                Return _clearTypeList
            End Get
            Set(ByVal value As ClearTypeList)
                _clearTypeList = value
            End Set
        End Property


        ''' <summary>
        ''' データソースの取得・設定
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue(GetType(IList), Nothing)> _
        <Category("Extend - データ")> _
        <Description("IListインターフェースを実装したデータソースを取得または設定します")> _
        Public Property DataSourceEx() As IList
            Get
                Return _dataSourceEx
            End Get
            Set(ByVal value As IList)
                _dataSourceEx = value
                SetupForDataSource()
            End Set
        End Property

        ''' <summary>
        ''' データソースの表示プロパティの取得・設定
        ''' </summary>
        <Browsable(True)> _
        <Category("Extend - データ")> _
        <Description("項目として表示するデータソースプロパティを取得または設定します")> _
        <DefaultValue("")> _
        Public Property DisplayMemberEx() As String
            Get
                Return _displayMemberEx
            End Get
            Set(ByVal value As String)
                _displayMemberEx = value
            End Set
        End Property

        ''' <summary>
        ''' データソースの値プロパティの取得・設定
        ''' </summary>
        <Browsable(True)> _
        <DefaultValue("")> _
        <Category("Extend - データ")> _
        <Description("項目の実際の値として使用するデータソースプロパティを取得または設定します")> _
        Public Property ValueMemberEx() As String
            Get
                Return _valueMemberEx
            End Get
            Set(ByVal value As String)
                _valueMemberEx = value
            End Set
        End Property


        <Browsable(False)> _
        Public ReadOnly Property UserModified() As Boolean Implements IUserModified.UserModified
            Get
                ' A disabled or hidden control never counts as modified, whatever its check
                ' states.
                If Enabled = False OrElse Visible = False Then
                    Return False
                End If

                ' Compares checked keys by position. With snapshot [10, 20], current [10, 20, 30]
                ' differs by count and [10, 30] differs at row 1; both return True. Keys must be
                ' non-null, because Equals is called on each current key.
                Dim val As ArrayList = Me.GetAllItemCheckState(CheckState.Checked) ' ----<CheckBoxの仕様>---
                If val.Count <> _modifiedValue.Count Then Return True

                For nowRow As Integer = 0 To val.Count - 1 Step 1
                    If val.Item(nowRow).Equals(_modifiedValue.Item(nowRow)) = False Then Return True
                Next

                Return False

            End Get
        End Property

        Public Function ErrorCheck() As Boolean Implements IInputError.ErrorCheck
            ' Old errors are cleared first, so a skipped or cancelled check still removes any
            ' earlier error marker.
            Call ClearErrorItem() ' ----<クリア処理>---

            ' When this returns False the check counts as passed, and no events are raised.
            If SharedControl.IsNeedControlAutoCheck(Me, ErrorSetting) = False Then
                Return True
            End If

            Dim beginEvent As New ErrorCheckingEventArgs
            RaiseEvent ErrorChecking(Me, beginEvent) ' ----<ErrorChecking event>--- 
            ' A handler that cancels makes the check pass without running the must-check rule.
            If beginEvent.Cancel Then
                ' ----<中止した？>--- 
                Return True
            End If

            ' When the built-in rule fails, ErrorChecked is not raised, so handler messages are
            ' never added on top of it.
            If MyErrorCheck() = False Then Return False

            Dim iendEvent As New ErrorCheckedEventArgs
            RaiseEvent ErrorChecked(Me, iendEvent) ' ----<ErrorChecked event>--- 

            ' Messages added by ErrorChecked handlers join the error info, and the combined text
            ' goes to the form's error provider.
            If iendEvent.ErrorMessage.Count > 0 Then

                For Each errMsg As String In iendEvent.ErrorMessage
                    _errorInfo.AddError(errMsg)
                Next

                Me.MyForm.MyErrProvider.SetError(Me, _errorInfo(vbCrLf), _errorProviderSetting)
                Return False
            End If

            Return True

        End Function

        Public Sub ControlClear() Implements IControlClear.ControlClear
            ' Errors are cleared even when a ControlClearing handler then cancels.
            Call ClearErrorItem() ' ----<クリア処理>---

            Dim beginEvent As New ControlClearingEventArgs
            RaiseEvent ControlClearing(Me, beginEvent) ' ----<ControlClearing event>--- 
            If beginEvent.Cancel Then
                ' ----<中止した？>--- 
                Exit Sub
            End If

            ' With IsControlClear False the items stay as they are, but ControlCleared is still
            ' raised.
            If Me.IsControlClear Then

                Select Case _clearTypeList

                    Case ClearTypeList.CheckedAll
                        Me.SetAllItemCheckState(CheckState.Checked)

                    Case ClearTypeList.UnCheckedAll
                        Me.SetAllItemCheckState(CheckState.Unchecked)

                    Case ClearTypeList.DataSourceClear
                        ' Assigning through the property runs SetupForDataSource, which empties
                        ' Items and the key list, then exits because the source is Nothing.
                        DataSourceEx = Nothing

                End Select
            End If


            Dim iendEvent As New ControlClearedEventArgs
            RaiseEvent ControlCleared(Me, iendEvent) ' ----<ControlCleared event>--- 

        End Sub

        Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
            ' Takes the current checked keys as the new baseline, so UserModified is False until a
            ' check state changes.
            _modifiedValue = Me.GetAllItemCheckState(CheckState.Checked) ' ----<CheckBoxの仕様>---
        End Sub

        ''' <summary>
        ''' 指定されたキーのチェック状態を設定します
        ''' </summary>
        Public Sub SetItemCheckStateKey(ByVal key As Object, ByVal state As CheckState)
            ' The key becomes a row index through the parallel list, so this only works for items
            ' added with ItemAdd or from DataSourceEx.
            Dim index As Integer = _myDataSourceList.GetIndex(key)
            Me.SetItemCheckState(index, state)
        End Sub


        ''' <summary>
        ''' 指定されたキーのチェック状態を取得します
        ''' </summary>
        Public Function GetItemCheckStateKey(ByVal key As Object) As CheckState

            Dim index As Integer = _myDataSourceList.GetIndex(key)

            Return Me.GetItemCheckState(index)

        End Function


        ''' <summary>
        ''' すべての項目を指定されたチェック状態に設定します
        ''' </summary>
        Public Sub SetAllItemCheckState(ByVal value As CheckState)
            ' On an empty list the loop does nothing.
            For nowRow As Integer = 0 To Items.Count - 1
                Me.SetItemCheckState(nowRow, value)
            Next
        End Sub


        ''' <summary>
        ''' 指定されたチェック状態の項目のキーを配列として返します
        ''' </summary>
        Public Function GetAllItemCheckState(ByVal value As CheckState) As ArrayList
            Dim retValue As New ArrayList

            For nowRow As Integer = 0 To Items.Count - 1
                If Me.GetItemCheckState(nowRow) = value Then
                    ' Returns keys, not display text; the key is looked up by the same row index.
                    retValue.Add(_myDataSourceList.GetKey(nowRow))
                End If
            Next

            Return retValue

        End Function

        ''' <summary>
        ''' 指定されたチェック状態の項目のキーと表示値を辞書に格納して返します
        ''' </summary>
        Public Function GetAllItemValueCheckState(ByVal value As CheckState) As Dictionary(Of Object, Object)

            Dim retValue As New Dictionary(Of Object, Object)
            For nowRow As Integer = 0 To Items.Count - 1
                If Me.GetItemCheckState(nowRow) = value Then
                    ' Dictionary.Add rejects duplicate keys and Nothing keys, so keys of the
                    ' returned rows must be unique and non-null.
                    retValue.Add(_myDataSourceList.GetKey(nowRow), Me.Items(nowRow))
                End If
            Next

            Return retValue
        End Function

        ' ■----<IsAllItemCheckState>-------------------------------◇
        ''' <summary>
        ''' 指定されたチェック状態と同じであればTrueを返します
        ''' </summary>
        Public Function IsAllItemCheckState(ByVal value As CheckState) As Boolean


            ' With no items the loop never runs and the result is True for any state. So an empty
            ' list with IsMustChecked set fails the must-check rule, and Ctrl+A on an empty list
            ' calls SetAllItemCheckState with Unchecked, which does nothing.
            For nowRow As Integer = 0 To Items.Count - 1
                If Me.GetItemCheckState(nowRow) <> value Then
                    Return False
                End If
            Next

            Return True


        End Function


        ' ■----<Add>-----------------------------------------------
        ''' <summary>
        ''' キーを登録します
        ''' </summary>
        ''' <param name="val">コントロール内部で表示に使用するテキスト</param>
        Public Sub ItemAdd(ByVal key As Object, ByVal val As String)
            ' Adds the item with no data object.
            ItemAdd(key, val, Nothing)
        End Sub
        ''' <summary>
        ''' キーとデータを登録します
        ''' </summary>
        ''' <param name="val">コントロール内部で表示に使用するテキスト</param>
        ''' <param name="data">検索時などに使用するオブジェクト</param>
        Public Sub ItemAdd(ByVal key As Object, ByVal val As String, ByVal data As Object)
            ' The text and the key/data pair are added together so both lists keep the same length
            ' and order.
            Me.Items.Add(val)
            Me._myDataSourceList.Add(key, data)
        End Sub
        ''' <summary>
        ''' 包含しているアイテムやデータをすべてクリアします
        ''' </summary>
        Public Sub ItemClear()
            ' Clears both lists together to keep their indexes aligned.
            Me.Items.Clear()
            Me._myDataSourceList.Clear()
        End Sub


        ' ----<KeyPress>--------------------------------------------

        ' ■----<Event-OnKeyDown>-----------------------------------◇
        ''' <summary>
        ''' [ Ctrl + A ]にてすべてのチェック状態の切り替えを行います
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

            ' KeyData must be exactly Ctrl+A, so Ctrl+Shift+A does not match. Only a fully checked
            ' list is unchecked; any other mix is checked, e.g. two of three checked, or one
            ' indeterminate, becomes all checked.
            If _keyDownCheckStateChange AndAlso e.KeyData = (Keys.Control Or Keys.A) Then ' ----<KeyDownでチェック状態切り替えする？>---

                If Me.IsAllItemCheckState(CheckState.Checked) Then
                    Me.SetAllItemCheckState(CheckState.Unchecked)

                Else
                    Me.SetAllItemCheckState(CheckState.Checked)

                End If
            End If

            ' The base handler still runs after the toggle, so normal key processing continues.
            MyBase.OnKeyDown(e)
        End Sub


        ' ■----<Event-OnKeyPress>----------------------------------◇
        ''' <summary>
        ''' Enter-Key押下時、通過するムーブコントロールにいる場合は
        ''' 次のコントロールへフォーカスを移します
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            'Enter KeyPress?
            If SharedControl.IsKeyPressEnterOnly(e) Then

                'Enterキーで次へ移動する場合のみエラー処理クリック
                If ErrorSetting.RunErrorCheck <> EnumType.ControlErrorCheckMode.NoCheck AndAlso ErrorSetting.RunErrorCheck <> EnumType.ControlErrorCheckMode.UserCallOnly Then

                    ' Validates only when the mode is neither NoCheck nor UserCallOnly. On failure
                    ' the key is consumed and focus stays here, and KeyPressEnter is not raised.
                    If ErrorCheck() = False Then
                        e.Handled = True
                        Exit Sub
                    End If
                End If


                ' KeyPressEnter is raised whether or not Enter moves focus; handlers can set
                ' MoveCancel to keep focus here.
                Dim beginEvent As New KeyPressEnterEventArgs
                RaiseEvent KeyPressEnter(Me, beginEvent) ' ----<KeyPressEnter event>--- 


                If Me.ControlSetting.IsMoveEnterKey Then ' ----<移動するコントロールセッティングされてる？>----

                    'キャンセルされている場合は移動しないでイベントを終了
                    If Not beginEvent.MoveCancel Then
                        ' Moves forward to the next tab stop, including nested controls and
                        ' wrapping around at the end.
                        Me.FindForm.SelectNextControl(Me, True, True, True, True)
                    End If

                    ' The key is consumed and EnterKeyMoveClick runs even when the move was
                    ' cancelled.
                    e.Handled = True
                    SharedControl.EnterKeyMoveClick(Me.FindForm)
                    Exit Sub
                End If

            End If

            ' The base handler sees the key only when it was not consumed above.
            MyBase.OnKeyPress(e)
        End Sub


        Private Function MyErrorCheck() As Boolean

            ' Fails only when every row is unchecked; an indeterminate row counts as not
            ' unchecked.
            If Me.IsMustChecked AndAlso Me.IsAllItemCheckState(CheckState.Unchecked) Then
                SetErrorItem(MyForm.MyErrMessage.ErrMsgMustChecked)
                Return False
            End If

            Return True
        End Function

        Private Function MyForm() As FormExBase
            ' If the host form is not a FormExBase, the cast throws. If there is no form, Nothing
            ' is returned and the callers' error-provider access fails.
            Return CType(Me.FindForm, FormExBase)
        End Function

        Private Sub SetErrorItem(ByVal errMsg As String)

            _errorInfo.AddError(errMsg)
            ' The error marker shows every error gathered so far, not only the newest one.
            MyForm.MyErrProvider.SetError(Me, _errorInfo(vbCrLf), _errorProviderSetting)

        End Sub

        Private Sub ClearErrorItem()

            ' A new instance is used instead of clearing the old one, so each check starts with no
            ' errors.
            _errorInfo = New InputErrorInfo
            MyForm.MyErrProvider.SetError(Me, "")

        End Sub

        Private Sub SetupForDataSource()

            ' Every rebuild throws away items added earlier with ItemAdd and all check states.
            Me.ItemClear()

            If _dataSourceEx Is Nothing OrElse _dataSourceEx.Count = 0 Then
                Exit Sub
            End If

            Dim valueProp As Reflection.PropertyInfo
            Dim displayProp As Reflection.PropertyInfo
            Dim tp As Type

            ' Property lookup uses the first element's type, so the other elements must be of that
            ' type or a subtype for GetValue to succeed.
            tp = _dataSourceEx(0).GetType
            valueProp = tp.GetProperty(_valueMemberEx)
            displayProp = tp.GetProperty(_displayMemberEx)
            ' A member name that does not match a public property stops the rebuild here, after
            ' the list has already been emptied.
            If valueProp Is Nothing Then
                Throw New Exception(Me.Name & ".ValueMemberExに指定されたプロパティが見つかりません。内容を確認してください。")
            End If
            If displayProp Is Nothing Then
                Throw New Exception(Me.Name & ".DisplayMemberExに指定されたプロパティが見つかりません。内容を確認してください。")
            End If

            For Each obj As Object In _dataSourceEx
                ' The value property gives the key, ToString of the display property gives the
                ' text, and the whole element is kept as the data object. A Nothing display value
                ' cannot be turned into text.
                Me.ItemAdd(valueProp.GetValue(obj, Nothing), displayProp.GetValue(obj, Nothing).ToString, obj)
            Next

        End Sub


    End Class
End Namespace
