''' <summary>
''' Declares usrRegister with no fields, methods or other members in this body.
''' </summary>
Public Class usrRegister

End Class
