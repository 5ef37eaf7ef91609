' Provides association merge-field lookups for Act hosts. Both overloads end in one that returns a
' new, empty ArrayList, whatever flag or framework is passed in.
Imports Act.Framework
Imports Act.UI

Public Class Associations
    Public Shared Function GetAssociationMergeFields(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        ' HostApplication is ignored, and the remaining arguments are passed to the other overload
        ' in reversed order.
        Return GetAssociationMergeFields(lShowColumnNames, HostFramework)
    End Function

    Public Shared Function GetAssociationMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As Act.Framework.ActFramework) As ArrayList
        Dim MergeFields As Object = New ArrayList
        Return MergeFields
    End Function

End Class


Public Class test
    Private Sub sss(ByVal HostApplication As Act.UI.ActApplication)

    End Sub
End Class
