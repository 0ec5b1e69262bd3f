' Flag values "0" for unissued and "1" for issued, which GetName turns into labels. Nothing and
' any other value give an empty string.
Namespace CalviRex.Consts.Db

Public Class OkurijoHakoFlag
    Public Shared Function GetName(okurijoHakoFlag As String) As String
        If okurijoHakoFlag Is Nothing Then Return ""

        Select Case okurijoHakoFlag
            Case MI_HAKO
                Return "未発行"
            Case HAKO_ZUMI
                Return "発行済み"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' "0"
    ''' </summary>
    Public Const MI_HAKO As String = "0"
    ''' <summary>
    ''' "1"
    ''' </summary>
    Public Const HAKO_ZUMI As String = "1"
End Class
End Namespace
