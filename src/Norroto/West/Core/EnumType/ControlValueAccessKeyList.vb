Namespace Norroto.West.Core.EnumType
    ''' <summary>
    ''' 入力値の保存キーの種類です。UniqueKeyはフォーム名とコントロール名、OriginalKeyは独自キーを使用します。
    ''' </summary>
    Public Enum ControlValueAccessKeyList
        ''' <summary>
        ''' UniqueKey is 0, so an unset field of this type uses UniqueKey.
        ''' </summary>
        UniqueKey
        OriginalKey
    End Enum
End Namespace
