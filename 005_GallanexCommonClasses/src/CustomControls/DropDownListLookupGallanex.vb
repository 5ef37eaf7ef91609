Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities.GallanexEnumorators

Namespace CustomControls
    ''' <summary>
    ''' Adds nothing to DropDownListGallanex; the private RefreshUI below cannot override anything in
    ''' the base class.
    ''' </summary>
    Public Class DropDownListLookupGallanex
        Inherits DropDownListGallanex

#Region "Methods"

        Private Sub RefreshUI(sender As Object)

        End Sub

#End Region


    End Class

End Namespace
