Imports System.Globalization

Namespace Objects

    Public Class ObjectNameSort
        Implements System.Collections.IComparer

#Region " Member Variables "

        Private myComp As CompareInfo
        Private myOptions As CompareOptions = CompareOptions.None

#End Region

#Region " Constructor "

        Public Sub New(ByVal cmpi As CompareInfo, _
                    ByVal options As CompareOptions)
            MyBase.New()

            myComp = cmpi
            myOptions = options
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Reads the Name member of both items by late binding, so each item must expose Name.
        ''' Lower-casing both names makes the order case-insensitive.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim ThisOne As String = LCase(x.Name)
            Dim ThatOne As String = LCase(y.Name)
            'return the comparison
            Return ThisOne.CompareTo(ThatOne)
        End Function

#End Region

    End Class

End Namespace
