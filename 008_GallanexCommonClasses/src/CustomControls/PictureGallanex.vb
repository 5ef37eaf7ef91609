Namespace CustomControls
''' <summary>
''' Plain PictureBox subclass; its toolbox icon is the PictureBox bitmap.
''' </summary>
<Drawing.ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))> _
Public Class PictureGallanex
    Inherits System.Windows.Forms.PictureBox

End Class
End Namespace
