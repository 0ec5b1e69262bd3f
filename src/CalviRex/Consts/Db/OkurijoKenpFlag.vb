' Confirmation flag "1" or "0", with a full label from GetName and a short one from GetRyakuName.
' Neither method checks for Nothing first, but a Nothing string matches neither case and falls
' through to the empty-string return.
Namespace CalviRex.Consts.Db
''' <summary> 
''' 送り状検品完了フラグ
''' </summary>
Public Class OkurijoKenpFlag
    ''' <summary>確定済み</summary>
    Public Const Confirmed As String = "1"
    ''' <summary>未確定</summary>
    Public Const NotConfirmed As String = "0"

    Public Shared Function GetName(flagValue As String) As String
        Select Case flagValue
            Case Confirmed
                Return "送り状検品確定済み"
            Case NotConfirmed
                Return "送り状検品未確定"
        End Select
        Return ""
    End Function

    Public Shared Function GetRyakuName(flagValue As String) As String
        Select Case flagValue
            Case Confirmed
                Return "確定済み"
            Case NotConfirmed
                Return "未確定"
        End Select
        Return ""
    End Function
End Class
End Namespace
