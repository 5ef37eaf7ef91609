' Orders any two objects by their DisplayName member, resolved at run time and lowercased first,
' so lists sort alphabetically regardless of case.
Imports System.Collections.Generic

Public Class CustomEntityDescriptorDisplayNameSort
    Implements IComparer(Of Object)

    Public Function Compare(x As Object, y As Object) As Integer _
        Implements IComparer(Of Object).Compare

        Dim xName As String = LCase(x.DisplayName)
        Dim yName As String = LCase(y.DisplayName)
        Return xName.CompareTo(yName)

    End Function

End Class
