Namespace Norroto.West.Core.EnumType
    ''' <summary>
    ''' グリッド列ヘッダの検索アイコンの表示方法です。Autoは検索モードが設定されている場合に表示します。
    ''' </summary>
    Public Enum DataGridViewColumnShowSearchIcon
        ''' <summary>
        ''' Auto is 0, so an unset value of this type behaves as Auto.
        ''' </summary>
        Auto
        Show
    End Enum
End Namespace
