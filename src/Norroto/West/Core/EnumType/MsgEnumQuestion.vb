Namespace Norroto.West.Core.EnumType
    ''' <summary>
    ''' 確認メッセージの種類です。
    ''' </summary>
    Public Enum MsgEnumQuestion
        ''' <summary>
        ''' Excute is 0 and Print is 1, because VB numbers members from zero in order.
        ''' </summary>
        Excute
        Print
    End Enum
End Namespace
