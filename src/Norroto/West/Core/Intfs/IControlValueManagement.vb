Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' 入力値を保存、復元するコントロールのインターフェースです。
    ''' </summary>
    Public Interface IControlValueManagement
        ''' <summary>
        ''' IsControlValueManagement is read-write, so whether a control's value is managed can be
        ''' switched on each instance.
        ''' </summary>
        Property IsControlValueManagement() As Boolean
        Property ControlValueAccessKey() As EnumType.ControlValueAccessKeyList
        Property ControlValueOriginalKey() As String
        ''' <summary>
        ''' Read and Write take no parameters, so each implementer must find its storage from its
        ''' own key properties.
        ''' </summary>
        Sub ControlValueRead()
        Sub ControlValueWrite()
    End Interface
End Namespace
