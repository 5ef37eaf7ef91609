' Orders objects by the text of their Name member, using the CompareInfo and CompareOptions passed
' in, so it can be given to ArrayList.Sort.
Namespace Objects
Public Class ObjectNameSort
        Implements System.Collections.IComparer

        Dim myComp As System.Globalization.CompareInfo
        Dim myOptions As System.Globalization.CompareOptions = System.Globalization.CompareOptions.None
        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, ByVal options As System.Globalization.CompareOptions)
            Me.myComp = cmpi
            Me.myOptions = options
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
            Implements System.Collections.IComparer.Compare
            ' Name is read through late binding, so each item compared must expose a Name member.
            Dim xEval As String = x.Name
            Dim yEval As String = y.Name

            Return myComp.Compare(xEval, yEval, myOptions)
        End Function

    End Class
End Namespace
