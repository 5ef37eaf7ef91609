Namespace CustomControls
Partial Class ComboBoxMultiSelect
#Region "Component Designer generated code"
    Private components As System.ComponentModel.IContainer = Nothing
    Friend dropdown As DropdownForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If disposing AndAlso dropdown IsNot Nothing Then
            dropdown.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region
End Class
End Namespace
