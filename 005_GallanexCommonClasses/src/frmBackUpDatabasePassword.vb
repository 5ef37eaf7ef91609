''' <summary>
''' A form class that has no members of its own.
''' </summary>
Public Class frmBackUpDatabasePassword

End Class
