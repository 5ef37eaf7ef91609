Imports Gallanex.Common.Classes.CustomControls
''' <summary>
''' Only the designer layout: five list boxes and six buttons.
''' </summary>
Public Class frmLookupResults
    Inherits FormGallanex

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
