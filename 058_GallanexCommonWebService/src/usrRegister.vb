''' <summary>
''' Declares a public class that has no fields, properties or methods.
''' </summary>
Public Class usrRegister

End Class
