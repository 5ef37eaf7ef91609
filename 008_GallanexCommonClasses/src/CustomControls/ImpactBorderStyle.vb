Namespace CustomControls
    ''' <summary>
    ''' How the Gallanex controls draw their border. The controls keep it in a BorderStyle field,
    ''' so NoBorder, Underline and Classic share the numbers of None, FixedSingle and Fixed3D.
    ''' </summary>
    Public Enum ImpactBorderStyle
        NoBorder = 0
        Underline = 1
        Classic = 2
        Rounded = 3
        Colorfull = 4
        Indicator = 5
    End Enum
End Namespace
