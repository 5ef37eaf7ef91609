' Carries a view URN and an entity name to handlers, with a Cancel flag they may set.
Option Compare Binary
Option Explicit On
Option Strict On
Public Class CustomViewEventArgs
    Inherits System.EventArgs

    Public ViewURN As String = String.Empty
    Public EntityName As String = String.Empty
    Public Cancel As Boolean = False
    Public Sub New(ByVal sViewURN As String, ByVal sEntityName As String)
        ViewURN = sViewURN
        EntityName = sEntityName
    End Sub
End Class
