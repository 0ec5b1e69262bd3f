Namespace Norroto.West.Core.EnumType
    ''' <summary>
    ''' 自動エラーチェックの実行モードです。
    ''' </summary>
    Public Enum ControlErrorCheckMode
        ''' <summary>
        ''' AllCheck is 0, so an unset field of this type is AllCheck, matching InputErrorSetting's
        ''' default.
        ''' </summary>
        AllCheck
        UserCallOnly
        NoCheck
    End Enum
End Namespace
