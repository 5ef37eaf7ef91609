''' <summary>
''' Dialog whose only button closes it with a Cancel result.
''' </summary>
Public Class frmSelectMultiplesCVP
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


    Public Sub New()


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class
