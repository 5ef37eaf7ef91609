''' <summary>
''' Routes all add-in errors to the shared logger under one fixed source tag.
''' </summary>
Public NotInheritable Class LogError
    Public Shared Sub Write(ByVal myException As Exception, ByVal sDescription As String)
        Gallanex.Common.Utilities.LogError.Write(myException, "Word.Addon")
    End Sub
End Class
