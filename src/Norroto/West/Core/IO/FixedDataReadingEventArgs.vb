' Event data for one fixed-length line: the row number and the raw line text, settable only in
' this assembly or by derived classes, and an IsSkipRow flag any handler may set.
Namespace Norroto.West.Core.IO


Public Class FixedDataReadingEventArgs
    Inherits EventArgs

    Private _readRowNo As Integer = 0
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike the field array in the CSV event
    ''' arguments.
    ''' </summary>
    Private _readLine As String = ""
    Private _isSkipRow As Boolean = False

    Public Property ReadRowNo() As Integer
        Get
            Return _readRowNo
        End Get
        Protected Friend Set(ByVal value As Integer)
            _readRowNo = value
        End Set
    End Property

    Public Property ReadLine() As String
        Get
            Return _readLine
        End Get
        Protected Friend Set(ByVal value As String)
            _readLine = value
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
