Imports System.Windows.Forms.Design

Namespace Norroto.West.Core.Designer
    ''' <summary>
    ''' TextBoxExBaseのデザイナです。デザイン時にだけ使われます。
    ''' </summary>
    Public Class TextBoxExBaseDesigner
        Inherits ControlDesigner
    End Class
End Namespace
