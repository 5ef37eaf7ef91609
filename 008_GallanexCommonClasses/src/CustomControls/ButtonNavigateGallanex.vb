' Written from its caller, as no folder holds it: the navigation button whose caption, image and
' target view the wizard wzdNavigateButtons sets (ViewName is the view's interface name, such as
' "Act.UI.IContactDetailView" or "Gallanex.UI.iCustomView.<table>").
Namespace CustomControls
    <ToolboxBitmap(GetType(System.Windows.Forms.Button))>
    Public Class ButtonNavigateGallanex
        Inherits ButtonGallanex

        Public Property ViewName As String = String.Empty

    End Class
End Namespace
