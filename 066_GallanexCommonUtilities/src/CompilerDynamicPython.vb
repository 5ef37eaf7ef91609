''' <summary>
''' Empty class with no members, so it offers no compile operations.
''' </summary>
Public Class CompilerDynamicPython
End Class
