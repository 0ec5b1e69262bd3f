Namespace Norroto.West.Core.Collections
    ''' <summary>
    ''' 追加した順序を保持するキー付きリストです。インデックスからキーを、キーからインデックスを引けます。
    ''' </summary>
    Public Class DictionaryList(Of TKey, TValue)

        ''' <summary>
        ''' Keys in insertion order. A key's position here is the index that GetIndex returns and
        ''' GetKey accepts.
        ''' </summary>
        Private ReadOnly _keys As New List(Of TKey)

        ''' <summary>
        ''' キーと値を末尾に追加します。既に存在するキーは追加できません。
        ''' </summary>
        Public Sub Add(ByVal key As TKey, ByVal value As TValue)
            ' Contains scans the whole list with TKey's default equality comparer, so each Add
            ' costs time in proportion to the count. A duplicate throws before anything is
            ' appended.
            If _keys.Contains(key) Then
                Throw New ArgumentException("同じキーが既に追加されています。", "key")
            End If
            _keys.Add(key)
        End Sub

        Public Sub Clear()
            _keys.Clear()
        End Sub

        ''' <summary>
        ''' キーの位置を返します。見つからない場合は-1です。
        ''' </summary>
        Public Function GetIndex(ByVal key As TKey) As Integer
            ' Linear search: after adding "a" and then "b", GetIndex("b") returns 1, and an absent
            ' key returns -1.
            Return _keys.IndexOf(key)
        End Function

        ''' <summary>
        ''' 指定位置のキーを返します。
        ''' </summary>
        Public Function GetKey(ByVal index As Integer) As TKey
            ' An index outside 0 to count-1 throws ArgumentOutOfRangeException from the List
            ' indexer.
            Return _keys(index)
        End Function

    End Class
End Namespace
