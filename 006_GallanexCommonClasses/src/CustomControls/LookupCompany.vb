' An empty class with no members and no declared base type.
Namespace CustomControls
Public Class LookupCompany

End Class
End Namespace
