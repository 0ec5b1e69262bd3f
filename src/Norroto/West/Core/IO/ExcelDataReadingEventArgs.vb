' Event data for one row read from an Excel source. It carries the row number and the entity
' filled from that row, both settable only in this assembly or by derived classes, plus an
' IsReadEnd flag any handler may set.
Namespace Norroto.West.Core.IO
Public Class ExcelDataReadingEventArgs(Of readEntity)
    Inherits EventArgs

    Private _readRowNo As Integer = 0
    ''' <summary>
    ''' Nothing here gives the type's default: a null reference for classes and the zero value for
    ''' structures.
    ''' </summary>
    Private _entityForImport As readEntity = Nothing
    Private _isReadEnd As Boolean = False

    Public Property ReadRowNo() As Integer
        Get
            Return _readRowNo
        End Get
        Protected Friend Set(ByVal value As Integer)
            _readRowNo = value
        End Set
    End Property

    Public Property EntityForImport() As readEntity
        Get
            Return _entityForImport
        End Get
        Protected Friend Set(ByVal value As readEntity)
            _entityForImport = value
        End Set
    End Property


    Public Property IsReadEnd() As Boolean
        Get
            Return _isReadEnd
        End Get
        Set(ByVal value As Boolean)
            _isReadEnd = value
        End Set
    End Property

End Class

End Namespace
