' Defines input type codes "1" and "2" and maps them to Japanese labels. GetName returns an empty
' string for Nothing and for any other value.
Namespace CalviRex.Consts.Db
Public Class InputType
    ''' <summary>
    ''' 1：ＰＣ
    ''' </summary>
    Public Const PC = "1"

    ''' <summary>
    ''' 2：携帯電話
    ''' </summary>
    Public Const CELLPHONE = "2"

    Public Shared Function GetName(inputType As String) As String
        If inputType Is Nothing Then Return ""

        Select Case inputType
            Case PC
                Return "ＰＣ"
            Case CELLPHONE
                Return "携帯電話"
        End Select
        Return ""
    End Function

End Class
End Namespace
