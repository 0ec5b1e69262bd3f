Imports System.ComponentModel

Namespace Norroto.West.Core.Forms.DataGridViewColumn
    ''' <summary>
    ''' フレームワークのグリッドのチェックボックス列です。
    ''' </summary>
    Public Class DataGridViewCheckBoxColumnExBase
        Inherits DataGridViewCheckBoxColumn

        ''' <summary>
        ''' いずれかの行でチェックが必須の場合はTrueです。
        ''' </summary>
        <DefaultValue(False)> _
        Public Property IsMustCheck() As Boolean

        ''' <summary>
        ''' 列ヘッダの配置です(フォームのロード時に反映されます)。
        ''' </summary>
        <DefaultValue(GetType(DataGridViewContentAlignment), "NotSet")> _
        Public Property AlignmentHead() As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet

        ''' <summary>
        ''' Grids and the designer copy columns through Clone, and base Clone copies only the base
        ''' properties.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim col = CType(MyBase.Clone(), DataGridViewCheckBoxColumnExBase)
            ' Both added properties are copied, or a cloned column would revert to IsMustCheck
            ' False and AlignmentHead NotSet.
            col.IsMustCheck = Me.IsMustCheck
            col.AlignmentHead = Me.AlignmentHead
            Return col
        End Function
    End Class
End Namespace
