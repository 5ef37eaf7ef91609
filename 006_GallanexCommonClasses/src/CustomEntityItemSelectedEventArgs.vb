' Hands a list of custom sub-entity items to handlers; the constructor stores that list as given.
Option Compare Binary
Option Explicit On
Option Strict On
Imports Act.Framework.CustomEntities
Public Class CustomEntityItemSelectedEventArgs
    Inherits System.EventArgs

    Public EntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
    Public Sub New(ByVal cEntityList As CustomEntityList(Of CustomSubEntityGallanex))
        EntityList = cEntityList
    End Sub
End Class
