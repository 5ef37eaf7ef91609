''' <summary>
''' An empty class declaration that adds no members or behaviour.
''' </summary>
Public Class frmBackUpDatabasePassword

End Class
