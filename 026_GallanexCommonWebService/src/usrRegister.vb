''' <summary>
''' Public class with no members, so it holds no state and defines no behavior.
''' </summary>
Public Class usrRegister

End Class
