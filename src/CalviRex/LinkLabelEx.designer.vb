Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace CalviRex
Class LinkLabelEx
    Inherits Component

    Private components As IContainer

    <DebuggerNonUserCode()> _
    Public Sub New(ByVal container As IContainer)
        MyClass.New()

        If Not (container Is Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()

    End Sub

    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (Not components Is Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        '
        'LinkLabelEx
        '
        components = New System.ComponentModel.Container()

    End Sub

End Class
End Namespace
