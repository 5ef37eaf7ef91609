Option Strict On
Option Explicit On


Namespace My

    Partial Friend NotInheritable Class MySettings

        Public Sub New()
        End Sub

    End Class
End Namespace
