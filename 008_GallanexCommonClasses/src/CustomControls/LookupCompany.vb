' Declares an empty class with no members and no stated base type.
Namespace CustomControls
Public Class LookupCompany

End Class
End Namespace
