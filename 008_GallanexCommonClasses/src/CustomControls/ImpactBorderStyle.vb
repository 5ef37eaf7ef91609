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
        AllBorders = 6
        bsLine = 7
        Border_ActiveFocus = 8
        BothBorders = 9
        FULL = 10
        FromUp = 11
        FullBorder = 12
        None = 13
        OutLook = 14
        Square = 15
        Vista = 16
        CustomImpact2 = 17
        ActBlack = 18
        Flat = 19
    End Enum
End Namespace
