' Derives from DropDownListGallanex and adds only a private RefreshUI, whose body just assigns a
' local string.
Imports VB = Microsoft.VisualBasic
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
Imports Act.UI

Namespace CustomControls


    Public Class DropDownListCascade : Inherits DropDownListGallanex

        Private Sub RefreshUI(ByVal sender As Object)
            Dim s As String = "dd"
        End Sub

    End Class

End Namespace
