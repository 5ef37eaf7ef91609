''' <summary>
''' Describes a contact list; ToString shows "Name (count)", such as "Customers (12)", or the bare
''' ListId when Name is blank.
''' </summary>
Public Class ContactListItem

    Public Property ListId As String

    Public Property Name As String

    Public Property MembershipCount As Integer

    Public Overrides Function ToString() As String

        If String.IsNullOrWhiteSpace(Name) Then
            Return ListId
        End If

        Return Name & " (" & MembershipCount.ToString() & ")"

    End Function

End Class
