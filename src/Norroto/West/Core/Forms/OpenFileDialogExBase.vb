Imports System.ComponentModel

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 選択したパスを保存するファイルを開くダイアログのコンポーネントです。
    ''' </summary>
    Public Class OpenFileDialogExBase
        Inherits FileDialogExBase

        Private ReadOnly _myOpenFileDialog As New OpenFileDialog

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyClass.New()
            container.Add(Me)
        End Sub

        <Category("連携"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MyOpenFileDialog() As OpenFileDialog
            Get
                Return _myOpenFileDialog
            End Get
        End Property

        Protected Overrides ReadOnly Property MyFileDialog() As FileDialog
            Get
                Return _myOpenFileDialog
            End Get
        End Property
    End Class
End Namespace
