Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' ユーザーによる変更の有無を持つコントロールのインターフェースです。
    ''' </summary>
    Public Interface IUserModified
        ''' <summary>
        ''' Cannot be set through the interface; UserModifiedReset is the only member here that acts
        ''' on it.
        ''' </summary>
        ReadOnly Property UserModified() As Boolean
        Sub UserModifiedReset()
    End Interface
End Namespace
