' Holds the two string codes of this setting: "0" for NON and "1" for USED.
Namespace CalviRex.Consts.Db
    Public Class UseVbBarcode
        Public Const NON = "0"
        Public Const USED = "1"
    End Class

End Namespace
