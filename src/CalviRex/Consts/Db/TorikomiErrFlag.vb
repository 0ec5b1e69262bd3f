' Maps the two import error flag codes, "0" normal and "1" error, to Japanese display labels.
Namespace CalviRex.Consts.Db

    Public Class TorikomiErrFlag
        '正常
        Public Const TORIKOMI_NOMAL = "0"
        'エラー
        Public Const TORIKOMI_ERROR = "1"

        ''' <summary>
        ''' Nothing and any code other than "0" or "1" give an empty string rather than an
        ''' exception.
        ''' </summary>
        Public Shared Function GetName(syukaYoteiStrkFlag As String) As String
            If syukaYoteiStrkFlag Is Nothing Then Return ""
            Select Case syukaYoteiStrkFlag
                Case "0"
                    Return "正常"
                Case "1"
                    Return "エラー有"
                Case Else
                    Return ""
            End Select
        End Function

    End Class
End Namespace
