Namespace CalviRex.Consts.Db
''' <summary>
''' Two states only; any other value matches neither constant.
''' </summary>
Public Class MstDataStatKbn
    ''' <summary>
    ''' 0：更新前
    ''' </summary>
    Public Const BEFORE_UPD = "0"
    ''' <summary>
    ''' 1：更新後
    ''' </summary>
    Public Const AFTER_UPD = "1"
End Class
End Namespace
