''' <summary>
''' Declares two empty classes named usrQuickBooks, one at root level and one in CustomControls.
''' </summary>
Friend Class usrQuickBooks

End Class

Namespace CustomControls

    Public Class usrQuickBooks

    End Class

End Namespace
