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
        ''' The names compare by the compare info and options the sorter was made with.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim ThisOne As String = x.Name
            Dim ThatOne As String = y.Name
            'return the comparison
            Return myComp.Compare(ThisOne, ThatOne, myOptions)
        End Function

#End Region

    End Class

End Namespace
