Imports System.ComponentModel

Namespace Norroto.West.Core.Forms.DataGridViewColumn
    ''' <summary>
    ''' フレームワークのグリッドのボタン列です。
    ''' </summary>
    Public Class DataGridViewButtonColumnExBase
        Inherits DataGridViewButtonColumn

        ''' <summary>
        ''' 列ヘッダの配置です(フォームのロード時に反映されます)。
        ''' </summary>
        <DefaultValue(GetType(DataGridViewContentAlignment), "NotSet")> _
        Public Property AlignmentHead() As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet

        ''' <summary>
        ''' Grids and the designer copy columns through Clone, and base Clone copies only the base
        ''' properties, so AlignmentHead must be copied here or the copy falls back to NotSet.
        ''' </summary>
        Public Overrides Function Clone() As Object
            ' The cast holds because base Clone creates an instance of the runtime type.
            Dim col = CType(MyBase.Clone(), DataGridViewButtonColumnExBase)
            col.AlignmentHead = Me.AlignmentHead
            Return col
        End Function
    End Class
End Namespace
