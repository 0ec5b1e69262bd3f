' Output flag "0" for not output and "1" for output, with the same values and labels as
' SyukaYoteiStrkFlag. GetName returns an empty string for Nothing or any other value.
Namespace CalviRex.Consts.Db
Public Class SyukaKekaStrkFlag
    Public Shared Function GetName(syukaYoteiStrkFlag As String) As String
        If syukaYoteiStrkFlag Is Nothing Then Return ""

        Select Case syukaYoteiStrkFlag
            Case MI_SYUTURYOKU
                Return "未出力"
            Case SYUTURYOKU_ZUMI
                Return "出力済み"
        End Select
        Return ""
    End Function

    ''' <summary> 未出力 </summary>
    Public Const MI_SYUTURYOKU = "0"
    ''' <summary>出力済み</summary>
    Public Const SYUTURYOKU_ZUMI = "1"
End Class
End Namespace
