Namespace Norroto.West.Core.GaldenexService.EnumType
    ''' <summary>
    ''' 配達可否の判定結果です。
    ''' </summary>
    Public Enum CanDeliveryResultList
        ''' <summary>
        ''' OK is the first member, so it is the value 0 and the default of a new ResultCode.
        ''' </summary>
        OK
        MasterNotFound
        DayNotFound
        DateOver
        TimeOver
        TimeSelected
    End Enum
End Namespace
