''' <summary>
''' An empty form class that adds no members or behavior of its own.
''' </summary>
Public Class frmColumnAddQuestion

End Class
