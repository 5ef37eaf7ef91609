' Holds custom controls; ControlBase is a UserControl with no members of its own.
Namespace CustomControls
Public Class ControlBase
    Inherits UserControl

End Class
End Namespace
