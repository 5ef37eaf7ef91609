''' <summary>
''' Declares an empty class Form1, with no members or behaviour here.
''' </summary>
Public Class Form1

End Class
