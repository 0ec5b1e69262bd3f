' Output flag "0" for not yet output and "1" for output, mapped to labels by GetName. The values
' and labels repeat SyukaKekaStrkFlag's, so an edit to one class is not picked up by the other.
Namespace CalviRex.Consts.Db
Public Class SyukaYoteiStrkFlag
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

    ''' <summary> 
    ''' 未出力("0")
    ''' </summary>
    Public Const MI_SYUTURYOKU As String = "0"
    ''' <summary>
    ''' 出力済み("1")
    ''' </summary>
    Public Const SYUTURYOKU_ZUMI As String = "1"
End Class
End Namespace
