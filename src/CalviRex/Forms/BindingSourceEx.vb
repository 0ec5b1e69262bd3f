' Project-level subclass of BindingSourceExBase that adds no behavior of its own. Its three
' constructors (no arguments, a data source with a member name, and a designer container) pass
' their arguments straight to the matching base constructors.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms
''' <summary>
''' Extend - BindingSource
''' BindingSourceExBaseにこのプロジェクト固有の機能を定義するサンプルクラスです。
''' 必要がなければ削除してください。
''' </summary>
Public Class BindingSourceEx
    Inherits BindingSourceExBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal dataSource As Object, ByVal dataMember As String)
        MyBase.New(dataSource, dataMember)
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
    End Sub

End Class
End Namespace
