' Validity flag where "0" is valid and "1" is invalid, so here "1" marks the negative state.
' GetName returns an empty string for Nothing and other values.
Namespace CalviRex.Consts.Db
Public Class SyukaSijiMukoFlag
    Public Shared Function GetName(syukaSijiMukoFlag As String) As String
        If syukaSijiMukoFlag Is Nothing Then Return ""

        Select Case syukaSijiMukoFlag
            Case YUKO
                Return "有効"
            Case MUKO
                Return "無効"
        End Select
        Return ""
    End Function

    ''' <summary>有効</summary>
    Public Const YUKO As String = "0"
    ''' <summary>無効</summary>
    Public Const MUKO As String = "1"
End Class
End Namespace
