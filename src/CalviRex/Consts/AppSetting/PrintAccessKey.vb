' Declares an empty class with no members and no behavior.
Namespace CalviRex.Consts.AppSetting
Public Class PrintAccessKey

End Class
End Namespace
