''' <summary>
''' Declares the form class, with no members or handlers in this body.
''' </summary>
Public Class frmBackUpDatabasePassword
End Class
