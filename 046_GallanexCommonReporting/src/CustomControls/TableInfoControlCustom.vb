' Declares an empty public class whose toolbox icon reuses the Panel bitmap.
Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Panel))> Public Class TableInfoControlCustom
End Class
End Namespace
