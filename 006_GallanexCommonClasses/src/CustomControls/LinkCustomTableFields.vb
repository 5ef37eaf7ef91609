' Adds nothing to LinkContactFields; it only gives that control another type name.
Namespace CustomControls
Public Class LinkCustomTableFields
    Inherits LinkContactFields


End Class
End Namespace
