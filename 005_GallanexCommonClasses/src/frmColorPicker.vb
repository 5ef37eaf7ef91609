Imports Gallanex.Common.Classes.CustomControls

''' <summary>
''' Declares no controls or handlers; all behaviour comes from FormGallanex.
''' </summary>
Public Class frmColorPicker
    Inherits FormGallanex

    Public Sub New()

        InitializeComponent()

    End Sub

End Class
