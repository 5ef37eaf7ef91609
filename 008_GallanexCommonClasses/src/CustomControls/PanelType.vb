Namespace CustomControls
    ''' <summary>The kind of panel a BaseControl shows its editor in.</summary>
    Public Enum PanelType
        Standard
    End Enum
End Namespace
