Imports System.ComponentModel

Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' 選択したパスを保存する名前を付けて保存ダイアログのコンポーネントです。
    ''' </summary>
    Public Class SaveFileDialogExBase
        Inherits FileDialogExBase

        ''' <summary>
        ''' Created together with the component and returned by MyFileDialog, so the base class
        ''' shows, reads and disposes this same instance.
        ''' </summary>
        Private ReadOnly _mySaveFileDialog As New SaveFileDialog

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Content serialization lets the designer write the inner dialog's settings into the form
        ''' code. It is the same instance the base class uses, so those settings apply whenever
        ''' ShowDialog runs.
        ''' </summary>
        <Category("連携"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MySaveFileDialog() As SaveFileDialog
            Get
                Return _mySaveFileDialog
            End Get
        End Property

        Protected Overrides ReadOnly Property MyFileDialog() As FileDialog
            Get
                Return _mySaveFileDialog
            End Get
        End Property
    End Class
End Namespace
