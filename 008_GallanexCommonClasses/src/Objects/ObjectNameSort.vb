Namespace Objects

    Public Class ObjectNameSort
        Implements System.Collections.IComparer
        Private myComp As System.Globalization.CompareInfo
        Private myOptions As System.Globalization.CompareOptions = _
            System.Globalization.CompareOptions.None
        Public Sub New( _
            ByVal cmpi As System.Globalization.CompareInfo, _
            ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub
        Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
            Implements System.Collections.IComparer.Compare

            ' x and y are late bound and need a Name member. LCase makes the order
            ' case-insensitive, so "abc" and "ABC" compare equal.
            Dim s As String = LCase(x.Name)
            Dim ss As String = LCase(y.Name)
            Return s.CompareTo(ss)
        End Function
    End Class
End Namespace
