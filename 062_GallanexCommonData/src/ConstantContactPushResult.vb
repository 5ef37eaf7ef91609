''' <summary>
''' Carries a contact ID and an action text, with no logic of its own.
''' </summary>
Public Class ConstantContactPushResult

    Public Property ContactId As String

    Public Property Action As String

End Class
