Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 検索アイコンのクリック時のイベント引数です。
    ''' </summary>
    Public Class SearchIconClickEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Holds the list exactly as the constructor received it, including Nothing.
        ''' </summary>
        Public ReadOnly Property SearchControlNames As List(Of String)

        ''' <summary>
        ''' 検索アイコンに複数のコントロールが連携している場合はTrueです。
        ''' </summary>
        Public ReadOnly Property isManySearchControl As Boolean
            Get
                ' Nothing, an empty list or a list with one name gives False; a list of two or
                ' more names gives True.
                Return _searchControlNames IsNot Nothing AndAlso _searchControlNames.Count > 1
            End Get
        End Property

        ''' <summary>
        ''' The reference is stored without copying, so later changes the caller makes to the list
        ''' show through SearchControlNames and isManySearchControl.
        ''' </summary>
        Public Sub New(ByVal searchControlNames As List(Of String))
            _searchControlNames = searchControlNames
        End Sub
    End Class
End Namespace
