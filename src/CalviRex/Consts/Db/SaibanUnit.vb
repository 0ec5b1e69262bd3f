Namespace CalviRex.Consts.Db
''' <summary>
''' Numbering unit codes 0 to 2, matching the HanyoCode.SAIBAN_UNIT key name.
''' </summary>
Public Class SaibanUnit
    ''' <summary> 
    ''' 採番単位 - 送り状種別
    ''' </summary>
    Public Const OKURIJO_SYUBETU = "0"
    ''' <summary> 
    ''' 採番単位 - SKSコード
    ''' </summary>
    Public Const SKS_CODE = "1"

    ''' <summary> 
    ''' 採番単位 - SKSコード(枝番)
    ''' </summary>
    Public Const SKS_CODE_EDA = "2"
End Class
End Namespace
