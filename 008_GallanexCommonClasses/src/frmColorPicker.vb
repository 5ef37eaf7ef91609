''' <summary>
''' Only sets its title and font scaling; it has no controls or handlers.
''' </summary>
Public Class frmColorPicker

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
