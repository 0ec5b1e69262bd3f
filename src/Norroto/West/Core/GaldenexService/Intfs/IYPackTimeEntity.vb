Namespace Norroto.West.Core.GaldenexService.Intfs
    ''' <summary>
    ''' 時間帯判定サービスレベルマスタ(YMSTTIME.DAT)の1レコードです。
    ''' </summary>
    Public Interface IYPackTimeEntity
        Property HtBaseNo As String
        Property SiwakeCodeTq As String
        Property ServiceLevel As String
        ''' <summary>
        ''' DeliveryTimes is what CanDeliveryResultEntity.DeliverySTime returns for the matched
        ''' record.
        ''' </summary>
        Property DeliveryTimes As String
        ''' <summary>
        ''' YtcMasterPack.RaedTimeEntity parses this with SharedDate.ConvertDate to choose the
        ''' record in effect on a given date.
        ''' </summary>
        Property AcceptDate As String
        Property Kbn As String
        Property Filler As String
        Property CreateDate As String
    End Interface
End Namespace
