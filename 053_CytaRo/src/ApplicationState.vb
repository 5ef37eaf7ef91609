' The add-in's host application, passed to the views as ACT!'s application: its ApplicationState holds
' the current contact the opportunity list shows by.
Public Class MyHostApplication
    Inherits Act.UI.ActApplication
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
