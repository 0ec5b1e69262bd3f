Namespace Norroto.West.Core.EnumType
    ''' <summary>
    ''' 完了メッセージの種類です。
    ''' </summary>
    Public Enum MsgEnumInformation
        ''' <summary>
        ''' ExcuteComp is 0 and PrintComp is 1, because VB numbers members from zero in order.
        ''' </summary>
        ExcuteComp
        PrintComp
    End Enum
End Namespace
