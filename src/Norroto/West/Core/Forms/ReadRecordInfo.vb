' Declares ReadRecordInfo as an empty public class with no members of its own.
Namespace Norroto.West.Core.Forms
#Region "FixedTypeEntity"
Public Class ReadRecordInfo

End Class

#End Region
End Namespace
