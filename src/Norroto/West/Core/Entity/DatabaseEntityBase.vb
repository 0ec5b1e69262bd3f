Namespace Norroto.West.Core.Entity
    ''' <summary>
    ''' データベースエンティティの基底クラスです。
    ''' </summary>
    Public Class DatabaseEntityBase
    End Class
End Namespace
