' Carries one CSV row to an event handler: its row number and field array, which only this
' assembly or derived classes can set, and an IsSkipRow flag that any handler may change.
Namespace Norroto.West.Core.IO


Public Class CsvDataReadingEventArgs
    Inherits EventArgs

    Private _readRowNo As Integer = 0
    ''' <summary>
    ''' No initializer, so the array is Nothing until assigned.
    ''' </summary>
    Private _readFields() As String
    Private _isSkipRow As Boolean = False

    Public Property ReadRowNo() As Integer
        Get
            Return _readRowNo
        End Get
        Protected Friend Set(ByVal value As Integer)
            _readRowNo = value
        End Set
    End Property

    Public Property ReadFields() As String()
        Get
            Return _readFields
        End Get
        Protected Friend Set(ByVal value As String())
            _readFields = value
        End Set
    End Property

    Public Property IsSkipRow() As Boolean
        Get
            Return _isSkipRow
        End Get
        Set(ByVal value As Boolean)
            _isSkipRow = value
        End Set
    End Property

End Class

End Namespace
