' A PictureBox subclass that only sets its toolbox icon.
Namespace Norroto.West.Core.Forms
    <System.Drawing.ToolboxBitmap(GetType(PictureBox))> _
    Public Class PictureBoxExBase
        Inherits PictureBox
    End Class
End Namespace
