Imports Gallanex.Common.Classes

Partial Public Class SDKExample

    ''' <summary>
    ''' The example's hook into data entry: the edit dialog (frmSubEntityItemEditGallanex) raises
    ''' CurrentFieldValidating for the field being left. Like the dialog's open and close handlers of
    ''' this example, it is the place where a plug-in adds its own checks; the example adds none.
    ''' </summary>
    Private Sub ToolkitEvent_CurrentFieldValidating(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    End Sub

End Class
