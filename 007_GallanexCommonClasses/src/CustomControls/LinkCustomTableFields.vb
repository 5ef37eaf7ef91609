' Adds no members of its own, so all behaviour comes from LinkContactFields.
Namespace CustomControls
Public Class LinkCustomTableFields
    Inherits LinkContactFields

End Class

End Namespace
