' String codes "1" to "3" that select a date, numeric or postal code check.
Namespace CalviRex.Consts.Db
Public Class InvExtrChk
    ''' <summary>日付チェック用</summary>
    Public Const DateCheck As String = "1"
    ''' <summary>数値チェック用</summary>
    Public Const NumericCheck As String = "2"
    ''' <summary>郵便番号チェック用</summary>
    Public Const YubinCheck As String = "3"
End Class
End Namespace
