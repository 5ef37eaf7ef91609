''' <summary>
''' Form class that declares no members of its own in this body.
''' </summary>
Public Class frmColumnAddQuestion

End Class
