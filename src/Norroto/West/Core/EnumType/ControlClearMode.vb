Namespace Norroto.West.Core.EnumType
    ''' <summary>
    ''' クリアの呼び出し元です。
    ''' </summary>
    Public Enum ControlClearMode
        ''' <summary>
        ''' The single member has underlying value 0, which is also what an unset field of this type
        ''' holds.
        ''' </summary>
        UserCall
    End Enum
End Namespace
