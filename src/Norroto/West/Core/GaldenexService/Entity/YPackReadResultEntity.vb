Imports Norroto.West.Core.GaldenexService.EnumType

Namespace Norroto.West.Core.GaldenexService.Entity
    ''' <summary>
    ''' マスタパックの読み込み結果と読み込んだレコードです。
    ''' </summary>
    Public Class YPackReadResultEntity(Of T)
        ''' <summary>
        ''' ErrorType starts at None. ReadEntitys below is created empty for each instance and has
        ''' no setter, so it can be filled but never replaced.
        ''' </summary>
        Public Property ErrorType As YPackReadErrorList = YPackReadErrorList.None
        Public Property ErrorMessage As String = ""
        ''' <summary>
        ''' The list is created empty for each instance and has no setter, so readers add records
        ''' instead of assigning a new list.
        ''' </summary>
        Public ReadOnly Property ReadEntitys As New List(Of T)
    End Class
End Namespace
