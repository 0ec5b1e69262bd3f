' Holds string codes starting at "0" for no control. Callers compare them as strings, not as
' numbers.
Namespace CalviRex.Consts.Db
Public Class KnpHimodataKbn
    ''' <summary>0:制御無し。</summary>
    Public Const NoControl As String = "0"
    ''' <summary>1:アイテムのみ(１件)検品済み。</summary>
    Public Const ItemCompleted As String = "1"
    ''' <summary>2:発送元のみ(１件)検品済み</summary>
    Public Const OkurijoCompleted As String = "2"
    ''' <summary>1:アイテムのみ(１件)検品済み。</summary>
    Public Const ItemOkurijoCompleted As String = "1"

End Class
End Namespace
