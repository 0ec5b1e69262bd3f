Namespace CalviRex.Consts.Db
''' <summary>
''' Update kind codes 0 to 2; DEL marks a logical delete, not removal.
''' </summary>
Public Class MstUpdKbn
    ''' <summary>
    ''' 0：新規
    ''' </summary>
    Public Const ADD As String = "0"

    ''' <summary>
    ''' 1：更新（訂正削除）
    ''' </summary>
    Public Const UPD As String = "1"

    ''' <summary>
    ''' 2：論理削除（取消し）
    ''' </summary>
    Public Const DEL As String = "2"
End Class
End Namespace
