' Stand-in for the Visual Basic Power Packs RectangleShape, which can't be had here.
' It holds the outline the designers set (position, size, anchor, border); the forms that use it
' place it on no shape container, so nothing draws it.
Namespace Microsoft.VisualBasic.PowerPacks
    Public Class RectangleShape
        Public Property Anchor As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        Public Property BorderColor As System.Drawing.Color = System.Drawing.SystemColors.ControlText
        Public Property BorderWidth As Integer = 1
        Public Property Location As System.Drawing.Point
        Public Property Name As String = ""
        Public Property Size As System.Drawing.Size
    End Class
End Namespace
