' Carries a KEY/VALUE string pair plus two UnchinSksCode strings, all four as Overridable
' properties that subclasses can override.
Namespace CalviRex.Entity.BoundaryEntity
    Public Class BnEntity801
        Public Overridable Property KEY As String
        Public Overridable Property VALUE As String
        Public Overridable Property UnchinSksCode As String
        Public Overridable Property UnchinSksCodeEda As String

    End Class
End Namespace
