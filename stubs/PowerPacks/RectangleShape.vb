' Stand-in for Microsoft.VisualBasic.PowerPacks.RectangleShape (PowerPacks can't be had here).
' Only the members that CalviRex/FormExMain.Designer.vb sets; the shape is never put into a
' ShapeContainer there, so it draws nothing.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks
    Public Class RectangleShape
        Inherits Component

        Public Property Anchor As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left
        Public Property BorderColor As Color = SystemColors.WindowText
        Public Property BorderWidth As Integer = 1
        Public Property Location As Point
        Public Property Name As String = ""
        Public Property Size As Size
    End Class
End Namespace
