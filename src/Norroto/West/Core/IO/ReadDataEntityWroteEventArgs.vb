' Event data for one record whose data is written to an entity. It carries the record's row
' number, an import entity and an edit entity of the same generic type, and an IsSkipRow flag.
' Only IsSkipRow has a public setter; the row number and both entities can be assigned only within
' this assembly or by derived classes. When readEntity is a class, a handler can change an
' entity's contents but cannot replace it with another object.
Namespace Norroto.West.Core.IO
Public Class ReadDataEntityWroteEventArgs(Of readEntity)
    Inherits EventArgs

#Region "Private Field"
    Private _readRowNo As Integer = 0
    ''' <summary>
    ''' Both entity fields start as Nothing, which for a structure type argument means its zero
    ''' value, so a handler should not assume an instance is present.
    ''' </summary>
    Private _entityForImport As readEntity = Nothing
    Private _entityForEdit As readEntity = Nothing
    Private _isSkipRow As Boolean = False

#End Region


#Region "Property"
    ''' <summary>
    ''' インポートデータを格納するEntityに書き込まれるファイルのレコード位置
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ReadRowNo() As Integer
        Get
            Return _readRowNo
        End Get
        Protected Friend Set(ByVal value As Integer)
            _readRowNo = value
        End Set
    End Property
    ''' <summary>
    ''' インポートデータを格納するEntity
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EntityForImport() As readEntity
        Get
            Return _entityForImport
        End Get
        Protected Friend Set(ByVal value As readEntity)
            _entityForImport = value
        End Set
    End Property

    ''' <summary>
    ''' 編集データを格納するEntity
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EntityForEdit() As readEntity
        Get
            Return _entityForEdit
        End Get
        Protected Friend Set(ByVal value As readEntity)
            _entityForEdit = value
        End Set
    End Property
    ''' <summary>
    ''' レコードを読み飛ばす場合はTrueを設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsSkipRow() As Boolean
        Get
            Return _isSkipRow
        End Get
        Set(ByVal value As Boolean)
            _isSkipRow = value
        End Set
    End Property

#End Region


#Region "Function/Sub"

#End Region


End Class
End Namespace
