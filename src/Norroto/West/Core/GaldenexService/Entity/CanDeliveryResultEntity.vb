Imports Norroto.West.Core.GaldenexService.EnumType

Namespace Norroto.West.Core.GaldenexService.Entity
    ''' <summary>
    ''' 配達可否の判定結果です。
    ''' </summary>
    Public Class CanDeliveryResultEntity(Of T)
        Public Property ResultCode As CanDeliveryResultList
        Public Property ErrorMessage As String = ""
        ''' <summary>判定に使ったマスタのレコードです。</summary>
        Public Property TimeEntity As T
        ''' <summary>最短配達可能日(yyyy/MM/dd)です。</summary>
        Public Property DeliverySDate As String = ""
        ''' <summary>最短配達可能時間帯です。</summary>
        Public Property DeliverySTime As String = ""
    End Class
End Namespace
