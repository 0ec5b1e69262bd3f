Imports Norroto.West.Core.Forms

Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' 簡易検索画面のパラメータを返すエンティティのインターフェースです。
    ''' </summary>
    Public Interface IEasySearchWindowParamsReader
        ''' <summary>
        ''' Takes no arguments, so the returned parameters come only from the implementing entity's
        ''' own state.
        ''' </summary>
        Function ReadEasySearchWindowParams() As EasySearchWindowCallParams
    End Interface
End Namespace
