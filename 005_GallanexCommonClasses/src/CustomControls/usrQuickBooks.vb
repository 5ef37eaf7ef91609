' Declares an empty public class usrQuickBooks with no members or behavior.
Namespace CustomControls
Public Class usrQuickBooks

End Class
End Namespace
