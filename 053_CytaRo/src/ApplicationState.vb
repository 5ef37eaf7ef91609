Public Class MyHostApplication
    Public Property ApplicationState() As ApplicationState
    Public Sub New()
        Me.ApplicationState = New ApplicationState
    End Sub
End Class

''' <summary>
''' Holds the current contact as a plain Object, so callers must cast it themselves.
''' </summary>
Public Class ApplicationState

    Private _CurrentContact As Object
    Public Property CurrentContact() As Object
        Get
            Return Me._CurrentContact
        End Get
        Set(ByVal Value As Object)
            Me._CurrentContact = Value
        End Set
    End Property

End Class
