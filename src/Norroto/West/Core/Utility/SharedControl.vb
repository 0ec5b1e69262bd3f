Imports System.IO
Imports Norroto.West.Core.Errors
Imports Norroto.West.Core.Forms

Namespace Norroto.West.Core.Utility
    ''' <summary>
    ''' コントロールに関する共通処理です。
    ''' </summary>
    Public Class SharedControl

#Region "コントロールの列挙"
        ''' <summary>
        ''' 子孫のコントロールをすべて返します(親が先、兄弟はControlsの順)。
        ''' </summary>
        Public Shared Function GetChildControls(ByVal parent As Control) As List(Of Control)
            ' Depth-first with the parent before its children. Example: a form holding panel P
            ' with textbox T, then button B, gives [P, T, B].
            Dim result As New List(Of Control)
            For Each c As Control In parent.Controls
                result.Add(c)
                result.AddRange(GetChildControls(c))
            Next
            Return result
        End Function

        ''' <summary>
        ''' 子孫のコントロールをタブオーダー順に並べて返します。キーは親からのTabIndexを連ねたものです。
        ''' </summary>
        Public Shared Function GetTabOrderControls(ByVal parent As Control) As SortedList(Of String, Control)
            ' Ordinal comparison keeps the sort purely by character codes, so the fixed-width
            ' numbers in the keys order correctly regardless of culture.
            Dim result As New SortedList(Of String, Control)(StringComparer.Ordinal)
            AddTabOrderControls(parent, "", result)
            Return result
        End Function

        Private Shared Sub AddTabOrderControls(ByVal parent As Control, ByVal prefix As String, ByVal result As SortedList(Of String, Control))
            Dim i As Integer = 0
            For Each c As Control In parent.Controls
                ' 同じTabIndexの兄弟はControlsの順(iは同順位を区別するだけ)
                Dim key As String = prefix & c.TabIndex.ToString("D5") & "." & i.ToString("D4") & "/"
                ' The position i differs among siblings, so keys are unique and Add never meets a
                ' duplicate key.
                result.Add(key, c)
                AddTabOrderControls(c, key, result)
                i += 1
            Next
        End Sub
#End Region

#Region "連携コントロール"
        ''' <summary>
        ''' LinkEnabledの連携先をctlのEnabledにそろえます。
        ''' </summary>
        Public Shared Sub LinkEnabledExcute(ByVal ctl As Control, ByVal links As List(Of LinkControlSetteing))
            ' A Nothing list is treated as having no links.
            If links Is Nothing Then Return
            For Each link In links
                If link.LinkControl IsNot Nothing AndAlso link.LinkEnabled Then
                    ' Enabled reads False when any parent is disabled, so a control inside a
                    ' disabled container also disables its links. Entries whose LinkEnabled is
                    ' False keep their own state.
                    link.LinkControl.Enabled = ctl.Enabled
                End If
            Next
        End Sub

        ''' <summary>
        ''' LinkVisibleの連携先をctlのVisibleにそろえます。
        ''' </summary>
        Public Shared Sub LinkEnabledVisible(ByVal ctl As Control, ByVal links As List(Of LinkControlSetteing))
            If links Is Nothing Then Return
            For Each link In links
                If link.LinkControl IsNot Nothing AndAlso link.LinkVisible Then
                    ' Visible likewise reads False while any parent is hidden, including before
                    ' the form is shown, so links are hidden in that case too.
                    link.LinkControl.Visible = ctl.Visible
                End If
            Next
        End Sub
#End Region

#Region "エラーチェック・キー入力"
        ''' <summary>
        ''' 自動エラーチェックを行う必要がある場合はTrueです。
        ''' 実行モードがNoCheckの場合と、非表示・無効・読み取り専用で対応する設定がFalseの場合はFalseです。
        ''' </summary>
        Public Shared Function IsNeedControlAutoCheck(ByVal ctl As Control, ByVal setting As InputErrorSetting, Optional ByVal isReadOnly As Boolean = False) As Boolean
            ' The checks run in order, and the first matching one returns False. Example: a hidden
            ' but enabled control with IsErrorCheckForHide False is skipped, whatever the other
            ' flags are.
            If setting.RunErrorCheck = EnumType.ControlErrorCheckMode.NoCheck Then Return False
            ' ctl.Visible is False whenever the control or any parent is not shown, not only when
            ' the control's own flag is off.
            If ctl.Visible = False AndAlso setting.IsErrorCheckForHide = False Then Return False
            If ctl.Enabled = False AndAlso setting.IsErrorCheckForDisabled = False Then Return False
            ' Read-only status is passed in by the caller, because Control has no common ReadOnly
            ' property.
            If isReadOnly AndAlso setting.IsErrorCheckForReadOnly = False Then Return False
            Return True
        End Function

        ''' <summary>
        ''' isSJisがTrueで、入力するとShift_JISのバイト数がmaxLengthを超える場合はキーを取り消してTrueを返します。
        ''' </summary>
        Public Shared Function MaxLengthSJisKeyPress(ByVal text As String, ByVal maxLength As Integer, ByVal selectedText As String, ByVal e As KeyPressEventArgs, ByVal isSJis As Boolean) As Boolean
            ' Control keys such as Backspace always pass. A maxLength of 0 or less means no limit.
            If isSJis = False OrElse maxLength <= 0 OrElse IsKeyPressSystemKey(e) Then Return False
            ' The byte count after the key press is the current text minus the selection it
            ' replaces plus the new character. Example: maxLength 10, text at 9 bytes, no
            ' selection, a 2-byte character gives 11 and is blocked. With a 2-byte selection, it
            ' gives 9 and is allowed.
            If SharedString.GetByteCount(text) - SharedString.GetByteCount(selectedText) + SharedString.GetByteCount(e.KeyChar) > maxLength Then
                ' Setting Handled stops the character from being inserted. The True result tells
                ' the caller that the key was rejected.
                e.Handled = True
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Enterキー(修飾キーなし)の場合はTrueです。
        ''' </summary>
        Public Shared Function IsKeyPressEnterOnly(ByVal e As KeyPressEventArgs) As Boolean
            ' Control.ModifierKeys reads the keyboard state at the moment of the call. Only Ctrl
            ' and Alt are excluded, so Shift+Enter still counts.
            Return e.KeyChar = ControlChars.Cr AndAlso (Control.ModifierKeys And (Keys.Control Or Keys.Alt)) = Keys.None
        End Function

        ''' <summary>
        ''' BackSpaceやEnterなどの制御文字の場合はTrueです。
        ''' </summary>
        Public Shared Function IsKeyPressSystemKey(ByVal e As KeyPressEventArgs) As Boolean
            ' Char.IsControl is True for Backspace, Enter, Escape, Tab and Ctrl+letter characters.
            Return Char.IsControl(e.KeyChar)
        End Function

        ''' <summary>
        ''' Enterキーでフォーカスが移ったコントロールがIsEnterKeyMoveClickのボタンならクリックします。
        ''' </summary>
        Public Shared Sub EnterKeyMoveClick(ByVal frm As Form)
            If frm Is Nothing Then Return
            Dim active As Control = frm.ActiveControl
            ' Descends through nested containers such as user controls to the innermost focused
            ' control, because the form's ActiveControl can be the container itself.
            While TypeOf active Is ContainerControl AndAlso CType(active, ContainerControl).ActiveControl IsNot Nothing
                active = CType(active, ContainerControl).ActiveControl
            End While
            Dim btn = TryCast(active, ButtonExBase)
            ' Clicks only an enabled ButtonExBase that has IsEnterKeyMoveClick set; any other
            ' focused control is left alone.
            If btn IsNot Nothing AndAlso btn.IsEnterKeyMoveClick AndAlso btn.Enabled Then
                btn.PerformClick()
            End If
        End Sub
#End Region

#Region "ファイル・フォルダ選択ダイアログ"
        Public Shared Function ShowOpenFileDialogCsv(ByVal initPath As String) As String
            ' The CSV filter comes first and is therefore the initially selected filter, with all
            ' files as the second choice.
            Return ShowOpenFileDialog(New OpenFileDialog With {.Filter = "CSVファイル|*.csv|すべてのファイル|*.*"}, initPath)
        End Function

        Public Shared Function ShowOpenFileDialogTxt(ByVal initPath As String) As String
            Return ShowOpenFileDialog(New OpenFileDialog With {.Filter = "テキストファイル|*.txt|すべてのファイル|*.*"}, initPath)
        End Function

        Public Shared Function ShowOpenFileDialogAll(ByVal initPath As String) As String
            Return ShowOpenFileDialog(New OpenFileDialog With {.Filter = "すべてのファイル|*.*"}, initPath)
        End Function

        ''' <summary>
        ''' ファイルを開くダイアログを表示し、選択されたパスを返します。キャンセルの場合は "" です。
        ''' </summary>
        Public Shared Function ShowOpenFileDialog(ByVal dlg As OpenFileDialog, ByVal initPath As String) As String
            Return ShowFileDialog(dlg, initPath)
        End Function

        Public Shared Function ShowSaveFileDialogCsv(ByVal initPath As String) As String
            ' With DefaultExt set, the save dialog appends ".csv" when the user types a name
            ' without an extension.
            Return ShowSaveFileDialog(New SaveFileDialog With {.Filter = "CSVファイル|*.csv", .DefaultExt = "csv"}, initPath)
        End Function

        Public Shared Function ShowSaveFileDialogTxt(ByVal initPath As String) As String
            Return ShowSaveFileDialog(New SaveFileDialog With {.Filter = "テキストファイル|*.txt", .DefaultExt = "txt"}, initPath)
        End Function

        Public Shared Function ShowSaveFileDialogAll(ByVal initPath As String) As String
            ' No DefaultExt, so the file name is returned as typed.
            Return ShowSaveFileDialog(New SaveFileDialog With {.Filter = "すべてのファイル|*.*"}, initPath)
        End Function

        ''' <summary>
        ''' 名前を付けて保存ダイアログを表示し、選択されたパスを返します。キャンセルの場合は "" です。
        ''' </summary>
        Public Shared Function ShowSaveFileDialog(ByVal dlg As SaveFileDialog, ByVal initPath As String) As String
            Return ShowFileDialog(dlg, initPath)
        End Function

        Public Shared Function ShowFolderBrowserDialogRead(ByVal initPath As String) As String
            ' Reading a folder does not need a new-folder button; the write variant below enables
            ' it.
            Return ShowFolderBrowserDialog(New FolderBrowserDialog With {.ShowNewFolderButton = False}, initPath)
        End Function

        Public Shared Function ShowFolderBrowserDialogWrite(ByVal initPath As String) As String
            Return ShowFolderBrowserDialog(New FolderBrowserDialog With {.ShowNewFolderButton = True}, initPath)
        End Function

        ''' <summary>
        ''' フォルダ選択ダイアログを表示し、選択されたパスを返します。キャンセルの場合は "" です。
        ''' </summary>
        Public Shared Function ShowFolderBrowserDialog(ByVal dlg As FolderBrowserDialog, ByVal initPath As String) As String
            If dlg Is Nothing Then Return ""
            ' The start folder is applied only if it exists; otherwise the dialog keeps its own
            ' default.
            If Directory.Exists(initPath) Then dlg.SelectedPath = initPath
            ' Any result other than OK returns "", so callers test for "" to detect cancel.
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlg.SelectedPath
        End Function

        Private Shared Function ShowFileDialog(ByVal dlg As FileDialog, ByVal initPath As String) As String
            If dlg Is Nothing Then Return ""
            If Not String.IsNullOrEmpty(initPath) Then
                Try
                    ' Example: "C:\data\out.csv" opens in "C:\data" if it exists, with "out.csv"
                    ' filled in. A folder path such as "C:\data" instead splits into "C:\" and
                    ' "data".
                    Dim dir = Path.GetDirectoryName(initPath)
                    If Directory.Exists(dir) Then dlg.InitialDirectory = dir
                    ' The file name is applied even when the folder does not exist.
                    dlg.FileName = Path.GetFileName(initPath)
                Catch ex As ArgumentException
                End Try
            End If
            ' As with the folder dialog, a cancel returns "" instead of a path.
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlg.FileName
        End Function
#End Region

    End Class
End Namespace
