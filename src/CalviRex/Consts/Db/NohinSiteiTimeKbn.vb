' Defines time-slot codes as two-digit strings and offers three parallel lookups on them: a full
' label, a shorter label, and a four-digit code. All three switch on the same nine constants, so a
' new slot needs a case in each one. Nothing, or a code with no case, yields an empty string from
' every lookup.
Namespace CalviRex.Consts.Db

''' <summary>
''' 納品指定時間区分
''' </summary>
Public Class NohinSiteiTimeKbn
    ''' <summary>指定なし(00)</summary>
    Public Const SITEI_NASI = "00"
    ''' <summary>午前中(08)</summary>
    Public Const GOZENCYU = "08"
    ''' <summary>12～14時(12)</summary>
    Public Const TIME12_14 = "12"
    ''' <summary>14～16時(14)</summary>
    Public Const TIME14_16 = "14"
    ''' <summary>16～18時(16)</summary>
    Public Const TIME16_18 = "16"
    ''' <summary>18～20時(18)</summary>
    Public Const TIME18_20 = "18"
    ''' <summary>20～21時(20)</summary>
    Public Const TIME20_21 = "20"
    ''' <summary>午前10時まで(10)</summary>
    Public Const TIME_S10 = "10"
    ''' <summary>午後5時まで(17)</summary>
    Public Const TIME_S17 = "17"

    ''' <summary>
    ''' Returns the full label; for example, "12" gives "12～14時" and "17" gives "午後5時まで".
    ''' </summary>
    Public Shared Function GetName(nohinSiteiTimeKbn As String) As String
        If nohinSiteiTimeKbn Is Nothing Then Return ""

        Select Case nohinSiteiTimeKbn
            Case SITEI_NASI
                Return "指定なし"
            Case GOZENCYU
                Return "午前中"
            Case TIME12_14
                Return "12～14時"
            Case TIME14_16
                Return "14～16時"
            Case TIME16_18
                Return "16～18時"
            Case TIME18_20
                Return "18～20時"
            Case TIME20_21
                Return "20～21時"
            Case TIME_S10
                Return "午前10時まで"
            Case TIME_S17
                Return "午後5時まで"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' For the shorter labels, range slots drop 時 and the two deadline slots drop まで. For example,
    ''' "12" gives "12～14" and "10" gives "午前10時"; 指定なし and 午前中 stay unchanged.
    ''' </summary>
    Public Shared Function GetNameMini(nohinSiteiTimeKbn As String) As String
        If nohinSiteiTimeKbn Is Nothing Then Return ""

        Select Case nohinSiteiTimeKbn
            Case SITEI_NASI
                Return "指定なし"
            Case GOZENCYU
                Return "午前中"
            Case TIME12_14
                Return "12～14"
            Case TIME14_16
                Return "14～16"
            Case TIME16_18
                Return "16～18"
            Case TIME18_20
                Return "18～20"
            Case TIME20_21
                Return "20～21"
            Case TIME_S10
                Return "午前10時"
            Case TIME_S17
                Return "午後5時"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Joins the start and end hours into four digits; for example, "14" gives "1416" and 午前中 "08"
    ''' gives "0812". Deadline slots put "00" before the hour, so "10" gives "0010", and no
    ''' preference gives "0000".
    ''' </summary>
    Public Shared Function GetYTCCode(nohinSiteiTimeKbn As String) As String
        If nohinSiteiTimeKbn Is Nothing Then Return ""

        Select Case nohinSiteiTimeKbn
            Case SITEI_NASI
                Return "0000"
            Case GOZENCYU
                Return "0812"
            Case TIME12_14
                Return "1214"
            Case TIME14_16
                Return "1416"
            Case TIME16_18
                Return "1618"
            Case TIME18_20
                Return "1820"
            Case TIME20_21
                Return "2021"
            Case TIME_S10
                Return "0010"
            Case TIME_S17
                Return "0017"
        End Select
        Return ""
    End Function
End Class
End Namespace
