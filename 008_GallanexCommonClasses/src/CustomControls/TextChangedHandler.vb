Namespace CustomControls
    ''' <summary>The handler of BaseControl.TxtChanged and TableTypeParentChanged.</summary>
    Public Delegate Sub TextChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
End Namespace
