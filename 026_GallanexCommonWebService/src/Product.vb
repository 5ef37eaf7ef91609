Public Class Product

    Public Sub New()
        Dim x As String = ""

    End Sub
    ''' <summary>
    ''' The values are set explicitly, so renumbering changes the meaning of any stored or
    ''' compared integer. Only Registered is positive.
    ''' </summary>
    Public Enum Mode

        ''' <summary>
        ''' This is set to zero if the user is in the demo mode and has no registration for this product.
        ''' </summary>
        DemoMode = 0

        ''' <summary>
        ''' User is registered
        ''' </summary>
        Registered = 1

        ''' <summary>
        ''' user is expired
        ''' </summary>
        Expired = -1

        ''' <summary>
        ''' This is set to minus-2 if the the user got his serial number but failed to activate this product.
        ''' </summary>
        Unregistered = -2

    End Enum

End Class
