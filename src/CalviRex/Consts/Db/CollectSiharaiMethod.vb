' Converts payment method codes "1" to "4" into display labels, and derives such a code from three
' customer flags. GetMethod's result can go straight into GetName, which turns Nothing into an
' empty string.
Namespace CalviRex.Consts.Db
Public Class CollectSiharaiMethod
    Public Shared Function GetName(collectSiharaiMethod As String) As String
        If collectSiharaiMethod Is Nothing Then Return ""

        Select Case collectSiharaiMethod
            Case GENKIN
                Return "現金"
            Case GENKIN_CLEDIT_DEBIT
                Return "現金・ｸﾚｼﾞｯﾄ・ﾃﾞﾋﾞｯﾄ"
            Case GENKIN_DENSIMONEY
                Return "現金・電子ﾏﾈｰ"
            Case GENKIN_CLEDIT_DEBIT_DENSIMONEY
                Return "現金・ｸﾚｼﾞｯﾄ・ﾃﾞﾋﾞｯﾄ・電子ﾏﾈｰ"
        End Select
        Return ""
    End Function

    Public Shared Function GetMethod(info As KOKYAKU_INFO) As String
        ' The key is built in the order COLLECT_FLG, EM_FLG, CARD_PAYMENT_FLG; for example, "1",
        ' "1", "2" gives "112" and so code "4". A Nothing field concatenates as empty, so the key
        ' becomes too short to match any case.
        Select Case info.COLLECT_FLG & info.EM_FLG & info.CARD_PAYMENT_FLG
            Case "100"
                ''現金
                Return GENKIN
            Case "110"
                ''現金・電子マネー
                Return GENKIN_DENSIMONEY
            Case "102"
                ''現金・クレジット・デビット
                Return GENKIN_CLEDIT_DEBIT
            Case "112"
                ''現金・電子マネー・クレジット・デビット
                Return GENKIN_CLEDIT_DEBIT_DENSIMONEY
        End Select
        ' Any other combination, including one whose collect flag is not "1", returns Nothing
        ' rather than an empty string.
        Return Nothing
    End Function

    ''' <summary>現金</summary>
    Public Const GENKIN As String = "1"
    ''' <summary>現金・クレジット・デビット</summary>
    Public Const GENKIN_CLEDIT_DEBIT As String = "2"
    ''' <summary>現金・電子マネー</summary>
    Public Const GENKIN_DENSIMONEY As String = "3"
    ''' <summary>現金・クレジット・デビット・電子マネー</summary>
    Public Const GENKIN_CLEDIT_DEBIT_DENSIMONEY As String = "4"
    ''' <summary>客先情報</summary>
    Public Structure KOKYAKU_INFO
        ''' <summary>
        ''' Dim inside a Structure makes these fields Public, and their declaration order differs
        ''' from the key order GetMethod builds.
        ''' </summary>
        Dim EM_FLG As String
        Dim COLLECT_FLG As String
        Dim CARD_PAYMENT_FLG As String
    End Structure
End Class
End Namespace
