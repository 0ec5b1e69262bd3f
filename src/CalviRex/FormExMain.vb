' Lays out thirteen function-key buttons and their labels across pnlButtons, and shows or hides
' two search info labels. OnLoad fills parallel button and label lists outside design mode, then
' the Resize handler splits the panel width among them, leaving a wider gap after every fourth
' pair. Search-label visibility is kept in a field set by a write-only property and applied by
' SetSearchControl, both at once and again at load.
Namespace CalviRex
Public Class FormExMain

  Public Sub SetCrmMyPrintSetting()
  End Sub

  Public WriteOnly Property SetVisibleSearchButton() As Boolean
    Set(ByVal value As Boolean)
      ' The field keeps the value so that OnLoad can apply it again once the form loads.
      _SearchButtonVisible = value
      SetSearchControl()
    End Set
  End Property
  Const BTN_GROUP_MARGIN As Integer = 6
  Const BTN_MARGIN As Integer = 0
  ''' <summary>
  ''' Parallel to _myLabels: the Resize handler reads both with the same index, so they must keep
  ''' equal length and matching order.
  ''' </summary>
  Dim _myButtons As New List(Of Button)
  Dim _myLabels As New List(Of Label)
  Dim _myPrintAccessKey As New List(Of String)
  Private _SearchButtonVisible As Boolean = False

  'アップデートフォームか？（共通実装）
  Protected IsUpdForm As Boolean = True


  ''' <summary>
  ''' 印刷設定ダイアログを起動する
  ''' </summary>
  ''' <remarks></remarks>
  Protected Sub ShowPrintSettingDialog(ByVal usePrinterType As String)
  End Sub

  ''' <summary>
  ''' 印刷設定ダイアログを起動する（雛形帳簿用）
  ''' </summary>
  ''' <remarks></remarks>
  Protected Sub ShowPrintSettingDialog()
  End Sub

  ''' <summary>
  ''' フォームが読込まれる時に発生します。ボタンコントロールの登録を行います。
  ''' </summary>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

    ' In design mode the lists stay empty, which makes the Resize handler return early.
    If Not Me.DesignMode Then
      Me._myButtons.Add(Me.btnFnc01)
      Me._myButtons.Add(Me.btnFnc02)
      Me._myButtons.Add(Me.btnFnc03)
      Me._myButtons.Add(Me.btnFnc04)
      Me._myButtons.Add(Me.btnFnc05)
      Me._myButtons.Add(Me.btnFnc06)
      Me._myButtons.Add(Me.btnFnc07)
      Me._myButtons.Add(Me.btnFnc08)
      Me._myButtons.Add(Me.btnFnc09)
      Me._myButtons.Add(Me.btnFnc10)
      Me._myButtons.Add(Me.btnFnc11)
      Me._myButtons.Add(Me.btnFnc12)
      Me._myButtons.Add(Me.btnFnc21)

      Me._myLabels.Add(Me.lblFnc01)
      Me._myLabels.Add(Me.lblFnc02)
      Me._myLabels.Add(Me.lblFnc03)
      Me._myLabels.Add(Me.lblFnc04)
      Me._myLabels.Add(Me.lblFnc05)
      Me._myLabels.Add(Me.lblFnc06)
      Me._myLabels.Add(Me.lblFnc07)
      Me._myLabels.Add(Me.lblFnc08)
      Me._myLabels.Add(Me.lblFnc09)
      Me._myLabels.Add(Me.lblFnc10)
      Me._myLabels.Add(Me.lblFnc11)
      Me._myLabels.Add(Me.lblFnc12)
      Me._myLabels.Add(Me.lblFnc21)
    End If
    ' A value given to SetVisibleSearchButton before load is applied here.
    SetSearchControl()

    ' Runs after registration, so Load handlers already see filled lists and the current
    ' search-label state.
    MyBase.OnLoad(e)
  End Sub

  ''' <summary>
  ''' フォームのリサイズ時イベントです。ボタンとラベルを再配置します。
  ''' </summary>
  ''' <param name="sender">eventを発生させたオブジェクトです。</param>
  ''' <param name="e">e.</param>
  ''' <remarks></remarks>
  Private Sub FormExMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    If Me.DesignMode Then
      Exit Sub
    End If
    ' Resize can fire before OnLoad fills the lists, and an empty list would divide by zero below.
    If Me._myButtons.Count = 0 Then
      Exit Sub
    End If
    Dim btnCount As Integer = Me._myButtons.Count
    ' With a panel 800 wide: 776 usable, 776 \ 13 = 59 per button, remainder 9.
    Dim btnMaxWidth As Integer = Me.pnlButtons.Width - 24 - (BTN_MARGIN * 1)
    Dim btnWidth As Integer = btnMaxWidth \ btnCount
    Dim btnAmari As Integer = 0
    ' A remainder of 0 or 1 adds no offset; otherwise only its parity shifts the row, so 9 gives 1
    ' and the first left edge becomes 7.
    If btnMaxWidth Mod btnCount > 1 Then
      btnAmari += btnMaxWidth Mod btnCount
      btnAmari = btnAmari Mod 2
    End If
    Dim indexLeft As Integer = BTN_GROUP_MARGIN + btnAmari
    Dim targetControlCount As Integer = btnCount

    For i As Integer = 0 To targetControlCount - 1
      Me._myButtons(i).Width = btnWidth
      Me._myLabels(i).Width = btnWidth - 2

      Me._myButtons(i).Left = indexLeft
      ' Each label is one pixel in from the left and two narrower than its button, so it sits
      ' inside it.
      Me._myLabels(i).Left = indexLeft + CInt((1))

      indexLeft += btnWidth

      Select Case i
        ' Indices 3, 7 and 11 close groups of four. With the example numbers, the thirteen widths
        ' plus three gaps end at 792.
        Case 3, 7, 11
          indexLeft += BTN_GROUP_MARGIN
        Case Else
          indexLeft += BTN_MARGIN
      End Select
    Next

    'このタイミングでRefreshをかけて再描画します。
    Me.Refresh()

  End Sub


  ''' <summary>
  ''' フォームが表示されたタイミングで呼ばれます。
  ''' </summary>
  ''' <param name="sender">イベントを発生させたオブジェクトです。</param>
  ''' <param name="e">イベント発生時に引き渡される引数です。</param>
  ''' <remarks></remarks>
  Private Sub FormExMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    If Me.DesignMode Then
      Exit Sub
    End If

  End Sub

  ''' <summary>
  ''' 簡易検索ボタンの表示有無を設定します。
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub SetSearchControl()
    lblSearchInfo1.Visible = _SearchButtonVisible
    lblSearchInfo2.Visible = _SearchButtonVisible
    ' BringToFront and SendToBack change the labels' z-order among sibling controls.
    If _SearchButtonVisible = True Then
      lblSearchInfo1.BringToFront()
      lblSearchInfo2.BringToFront()
    Else
      lblSearchInfo1.SendToBack()
      lblSearchInfo2.SendToBack()
    End If
  End Sub

End Class
End Namespace
