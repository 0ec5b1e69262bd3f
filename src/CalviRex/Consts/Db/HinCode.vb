' Holds a single code constant, "0", for the unspecified case, with no lookup method.
Namespace CalviRex.Consts.Db
Public Class HinCode
    ''' <summary>
    ''' 指定無し("0")
    ''' </summary>
    Public Const SITEI_NASI As String = "0"
End Class
End Namespace
