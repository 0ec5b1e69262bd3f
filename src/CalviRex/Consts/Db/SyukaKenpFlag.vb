' Same layout as OkurijoKenpFlag: "1" is confirmed and "0" is not confirmed. GetName names the
' item inspection in full, and GetRyakuName gives the short label both classes share. A Nothing
' argument matches neither case and returns an empty string.
Namespace CalviRex.Consts.Db
''' <summary> 
''' 商品検品完了フラグ
''' </summary>
Public Class SyukaKenpFlag
    ''' <summary>完了済み</summary>
    Public Const Confirmed As String = "1"
    ''' <summary>未完了</summary>
    Public Const NotConfirmed As String = "0"

    Public Shared Function GetName(flagValue As String) As String
        Select Case flagValue
            Case Confirmed
                Return "商品検品確定済み"
            Case NotConfirmed
                Return "商品検品未確定"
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
