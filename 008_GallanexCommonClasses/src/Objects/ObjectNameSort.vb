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

            ' x and y are late bound and need a Name member. The names compare by the
            ' compare info and options the sorter was made with.
            Dim s As String = x.Name
            Dim ss As String = y.Name
            Return myComp.Compare(s, ss, myOptions)
        End Function
    End Class
End Namespace
