Imports Norroto.West.Core.GaldenexService.EnumType

Namespace Norroto.West.Core.GaldenexService.Entity
    ''' <summary>
    ''' 配達可否の判定結果です。
    ''' </summary>
    Public Class CanDeliveryResultEntity(Of T As Intfs.IYPackTimeEntity)
        ''' <summary>
        ''' Starts at OK, the enum's first member and default value.
        ''' </summary>
        Public Property ResultCode As CanDeliveryResultList
        ''' <summary>
        ''' Starts as an empty string rather than Nothing, like DeliverySDate, so callers can
        ''' concatenate it without a null check.
        ''' </summary>
        Public Property ErrorMessage As String = ""
        ''' <summary>判定に使ったマスタのレコードです。</summary>
        Public Property TimeEntity As T
        ''' <summary>最短配達可能日(yyyy/MM/dd)です。</summary>
        Public Property DeliverySDate As String = ""
        ''' <summary>最短配達可能時間帯です(判定に使ったマスタのレコードの配達可能時間帯)。</summary>
        Public ReadOnly Property DeliverySTime As String
            Get
                ' Worked out from TimeEntity on every read, so when no record was matched it
                ' returns an empty string instead of throwing.
                Return If(TimeEntity Is Nothing, "", TimeEntity.DeliveryTimes)
            End Get
        End Property
    End Class
End Namespace
