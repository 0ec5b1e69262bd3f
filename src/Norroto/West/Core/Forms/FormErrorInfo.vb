' Holds one message string in Msg, which is Nothing until assigned.
Namespace Norroto.West.Core.Forms

Public Class FormErrorInfo
    Private _msg As String

    Public Property Msg() As String
        Get
            Return _msg
        End Get
        Set(ByVal value As String)
            _msg = value
        End Set
    End Property


End Class

End Namespace
