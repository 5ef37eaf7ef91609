Namespace CustomControls
    ''' <summary>The step of a timer text box.</summary>
    Public Enum TimerIncrements
        Seconds
        Minutes
        Hours
    End Enum
End Namespace
