Namespace CustomControls
''' <summary>
''' Plain PictureBox subclass; its toolbox icon is the Label bitmap.
''' </summary>
<Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class PictureGallanex
    Inherits System.Windows.Forms.PictureBox

End Class
End Namespace
