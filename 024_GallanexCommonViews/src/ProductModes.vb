''' <summary>
''' Wraps an enum of product states, where expired and unregistered are negative.
''' </summary>
Public Class ProductModes
    Public Enum ProductMode
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2

    End Enum

End Class
