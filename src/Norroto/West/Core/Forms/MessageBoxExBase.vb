Imports Norroto.West.Core.EnumType

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 定型のメッセージボックスを表示する基底クラスです。
    ''' </summary>
    Public Class MessageBoxExBase

        ''' <summary>
        ''' Each Show method blocks on MessageBox.Show with a fixed caption, icon and OK button.
        ''' Only the ShowQues overloads return the user's answer.
        ''' </summary>
        Public Shared Sub ShowWarning(ByVal message As String)
            MessageBox.Show(message, "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

        Public Shared Sub ShowError(ByVal message As String)
            MessageBox.Show(message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Shared Sub ShowInformation(ByVal message As String)
            MessageBox.Show(message, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>
        ''' The enum overloads turn the value into fixed text through GetMessage before showing it,
        ''' so an unmapped value still shows a generic message.
        ''' </summary>
        Public Shared Sub ShowInformation(ByVal msg As MsgEnumInformation)
            ShowInformation(GetMessage(msg))
        End Sub

        ''' <summary>
        ''' 定型メッセージの後に補足メッセージを改行して表示します。
        ''' </summary>
        Public Shared Sub ShowInformation(ByVal msg As MsgEnumInformation, ByVal subMessage As String)
            ' vbCrLf puts subMessage on its own line; an empty subMessage still leaves a trailing
            ' line break after the fixed text.
            ShowInformation(GetMessage(msg) & vbCrLf & subMessage)
        End Sub

        ''' <summary>
        ''' はい/いいえの確認を表示します。isDefaultNo=Trueの場合は「いいえ」が既定のボタンです。
        ''' </summary>
        Public Shared Function ShowQues(ByVal message As String, ByVal isDefaultNo As Boolean) As DialogResult
            ' In a YesNo box Button2 is No, so isDefaultNo=True makes pressing Enter answer No;
            ' with False, Enter answers Yes.
            Return MessageBox.Show(message, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                   If(isDefaultNo, MessageBoxDefaultButton.Button2, MessageBoxDefaultButton.Button1))
        End Function

        Public Shared Function ShowQues(ByVal msg As MsgEnumQuestion, ByVal isDefaultNo As Boolean) As DialogResult
            Return ShowQues(GetMessage(msg), isDefaultNo)
        End Function

        ''' <summary>
        ''' Only Print has its own text. Every other MsgEnumQuestion value falls to Case Else and
        ''' gets the generic confirmation, so a new enum member needs its own Case here to get
        ''' different wording.
        ''' </summary>
        Protected Shared Function GetMessage(ByVal msg As MsgEnumQuestion) As String
            Select Case msg
                Case MsgEnumQuestion.Print
                    Return "印刷を開始します。よろしいですか？"
                Case Else
                    Return "処理を実行します。よろしいですか？"
            End Select
        End Function

        ''' <summary>
        ''' The same pattern as the question version: only PrintComp is mapped, and every other
        ''' value shows the generic completion message.
        ''' </summary>
        Protected Shared Function GetMessage(ByVal msg As MsgEnumInformation) As String
            Select Case msg
                Case MsgEnumInformation.PrintComp
                    Return "印刷が完了しました。"
                Case Else
                    Return "処理が完了しました。"
            End Select
        End Function

    End Class
End Namespace
