' Event data holding only a Cancel flag, which stays False until a handler sets it.
Option Compare Binary
Option Explicit On
Option Strict On
Public Class CustomEventArgs
    Inherits System.EventArgs

    Public Cancel As Boolean = False
End Class
