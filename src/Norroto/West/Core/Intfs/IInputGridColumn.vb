Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' グリッドの入力列のインターフェースです。
    ''' </summary>
    Public Interface IInputGridColumn
        ''' <summary>
        ''' The interface's only member is this read-write flag.
        ''' </summary>
        Property CellTabStop() As Boolean
    End Interface
End Namespace
