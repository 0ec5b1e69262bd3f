' Defines the koguchi print codes "0" to "2" and maps each to its label. "0" is 枠個口 and "2" is
' blank, the reverse of the order GetName tests them in. Nothing and unknown codes give an empty
' string.
Namespace CalviRex.Consts.Db
Public Class KoguchiPrint
    Public Shared Function GetName(koguchiPrint As String) As String
        If koguchiPrint Is Nothing Then Return ""

        Select Case koguchiPrint
            Case Blank
                Return "空白"
            Case WakuOnly
                Return "枠のみ"
            Case WakuKoguchi
                Return "枠個口"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' 枠個口
    ''' </summary>
    Public Const WakuKoguchi As String = "0"

    ''' <summary>
    ''' 枠のみ
    ''' </summary>
    Public Const WakuOnly As String = "1"

    ''' <summary>
    ''' 空白
    ''' </summary>
    Public Const Blank As String = "2"
End Class
End Namespace
