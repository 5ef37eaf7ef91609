Namespace CustomControls
    ''' <summary>The handler of BaseControl.EditValueChanged: the value in the field's editor changed.</summary>
    Public Delegate Sub EditValueChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
End Namespace
