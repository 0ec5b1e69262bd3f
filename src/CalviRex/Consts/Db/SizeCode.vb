' Size codes whose values are the size numbers as strings, "60" through "160" in steps of 20.
' GetName appends サイズ to a known code. Matching is exact string comparison, so "060" or "60 " are
' not recognised and, like Nothing, return an empty string.
Namespace CalviRex.Consts.Db
Public Class SizeCode
    ''' <summary> 
    ''' 60サイズ
    ''' </summary>
    Public Const SIZE60 = "60"

    ''' <summary> 
    ''' 80サイズ
    ''' </summary>
    Public Const SIZE80 = "80"

    ''' <summary> 
    ''' 100サイズ
    ''' </summary>
    Public Const SIZE100 = "100"

    ''' <summary> 
    ''' 120サイズ
    ''' </summary>
    Public Const SIZE120 = "120"

    ''' <summary> 
    ''' 140サイズ
    ''' </summary>
    Public Const SIZE140 = "140"

    ''' <summary> 
    ''' 160サイズ
    ''' </summary>
    Public Const SIZE160 = "160"

    Public Shared Function GetName(sizeCode As String) As String
        If sizeCode Is Nothing Then Return ""

        Select Case sizeCode
            Case SIZE60
                Return "60サイズ"
            Case SIZE80
                Return "80サイズ"
            Case SIZE100
                Return "100サイズ"
            Case SIZE120
                Return "120サイズ"
            Case SIZE140
                Return "140サイズ"
            Case SIZE160
                Return "160サイズ"
        End Select
        Return ""
    End Function
End Class
End Namespace
