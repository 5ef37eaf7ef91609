''' <summary>
''' Declares a form type that defines no fields, handlers or methods here.
''' </summary>
Public Class frmMathFunctionCheck

End Class
