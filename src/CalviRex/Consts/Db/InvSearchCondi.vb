' The values are the Japanese condition phrases themselves rather than codes, so editing a value
' changes the visible wording too.
Namespace CalviRex.Consts.Db
Public Class InvSearchCondi
    ''' <summary>で始まる</summary>
    Public Const BeginingWith As String = "で始まる"
    ''' <summary>を含む</summary>
    Public Const Including As String = "を含む"
    ''' <summary>と一致</summary>
    Public Const Matching As String = "と一致"
    ''' <summary>から</summary>
    Public Const MoreThan As String = "から"
    ''' <summary>まで</summary>
    Public Const LessThan As String = "まで"

End Class
End Namespace
