Namespace CustomControls
Partial Class ChartActivities
    Inherits Gallanex.Common.Components.ComponentsBaseGallanex

#Region " Component Designer generated code "


#End Region

End Class
End Namespace
