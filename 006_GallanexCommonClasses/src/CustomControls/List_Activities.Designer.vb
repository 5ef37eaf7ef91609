Namespace CustomControls
Partial Class List_Activities
    Inherits Gallanex.Common.Components.ComponentsBaseGallanex

#Region " Component Designer generated code "


#End Region

End Class
End Namespace
