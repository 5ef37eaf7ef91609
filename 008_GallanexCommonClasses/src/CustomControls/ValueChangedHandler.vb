Namespace CustomControls
    ''' <summary>The handler of BaseControl.ValChanged: the field's value changed.</summary>
    Public Delegate Sub ValueChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
End Namespace
