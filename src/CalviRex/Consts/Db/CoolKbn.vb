' Defines the cool codes "0" to "2" and converts a code to its Japanese label. GetName returns an
' empty string for Nothing or for any code outside these three.
Namespace CalviRex.Consts.Db
Public Class CoolKbn
    Public Shared Function GetName(coolKbn As String) As String
        If coolKbn Is Nothing Then Return ""

        Select Case coolKbn
            Case JOUON
                Return "常温"
            Case REITO
                Return "冷凍"
            Case REIZO
                Return "冷蔵"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' 0：常温
    ''' </summary>
    Public Const JOUON = "0"

    ''' <summary>
    ''' 1：冷凍
    ''' </summary>
    Public Const REITO = "1"

    ''' <summary>
    ''' 2：冷蔵
    ''' </summary>
    Public Const REIZO = "2"
End Class
End Namespace
