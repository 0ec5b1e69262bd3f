Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' 空行削除の判定を行う列のインターフェースです。
    ''' </summary>
    Public Interface IDeleteEmptyRows
        Property IsJudgeDeleteEmptyRows() As Boolean
        ''' <summary>
        ''' Holds a String value, not a Boolean.
        ''' </summary>
        Property IsJudgeDeleteEmptyValue() As String
        ''' <summary>
        ''' Takes the value as Object, so a value of any type, or Nothing, can arrive.
        ''' </summary>
        Function IsEmptyValue(ByVal value As Object) As Boolean
    End Interface
End Namespace
