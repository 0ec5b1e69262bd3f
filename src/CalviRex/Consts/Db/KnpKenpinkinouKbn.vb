' Holds codes "0" to "2" for how much inspection is used, plus a separate "1" code for the
' automatic move to sender inspection.
Namespace CalviRex.Consts.Db
Public Class KnpKenpinkinouKbn
    ''' <summary>0:検品機能を使用し無い</summary>
    Public Const NoUse As String = "0"
    ''' <summary>1:アイテム検品のみ</summary>
    Public Const ItemKenpinUse As String = "1"
    ''' <summary>2:アイテム検品および発送元検品をする</summary>
    Public Const OkurijoKenpinUse As String = "2"

    ''' <summary>1:アイテムの検品が終わると、自動で発送元検品に移る</summary>
    Public Const ItemOkurijoAutoExec As String = "1"
End Class
End Namespace
