' Subclasses DataGridViewCellStyle unchanged, adding only an ExpandableObjectConverter so property
' grids show it expandable.
Imports System.ComponentModel

Namespace Norroto.West.Core.Forms

<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class DataGridViewCellStyleExBase
    Inherits System.Windows.Forms.DataGridViewCellStyle
End Class

End Namespace
