' Exposes association merge-field lookups. Each call returns a new, empty ArrayList, and the
' overload that takes the host application passes only the flag and framework on.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.UI


Public Class Associations

    Public Shared Function GetAssociationMergeFields(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, _
                                                                ByVal lShowColumnNames As Boolean) As ArrayList
        Return GetAssociationMergeFields(lShowColumnNames, HostFramework)
    End Function


    Public Shared Function GetAssociationMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As ActFramework) As ArrayList
        Dim gTemp As New ArrayList
        Return gTemp
    End Function

End Class
