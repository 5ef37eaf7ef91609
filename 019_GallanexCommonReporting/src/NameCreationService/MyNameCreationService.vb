' Gives designer components generated names while passing name checks to a wrapped service.
' CreateName counts up a per-instance counter and returns the first numbered name the container
' does not already hold. IsValidName and ValidateName forward straight to the service given to the
' constructor, so CreateName's own names never go through those checks here.
Imports System.ComponentModel.Design.Serialization
Imports System.ComponentModel.Design

Namespace NameCreationService

#Region "MyNameCreationService"
    Public Class MyNameCreationService
        Implements INameCreationService
        Private nc As INameCreationService
        ''' <summary>
        ''' Never reset, so numbers freed by deleted components are not reused and numbering carries
        ''' on across containers.
        ''' </summary>
        Private counter As Integer = 0
        Public Sub New(ByVal nc As INameCreationService)
            Me.nc = nc
        End Sub
        Public Function CreateName(ByVal container As System.ComponentModel.IContainer, ByVal dataType As Type) As String Implements System.ComponentModel.Design.Serialization.INameCreationService.CreateName
            ' Names depend on this instance's counter, skipping names already in the container; the type is ignored.
            ' With an empty container the first call returns MyCustomName1, the second MyCustomName2.
            Dim newName As String
            Do
                counter += 1
                newName = "MyCustomName" + counter.ToString()
            Loop While container IsNot Nothing AndAlso container.Components(newName) IsNot Nothing
            Return newName
        End Function

        Public Function IsValidName(ByVal name As String) As Boolean Implements System.ComponentModel.Design.Serialization.INameCreationService.IsValidName
            Return nc.IsValidName(name)
        End Function

        Public Sub ValidateName(ByVal name As String) Implements System.ComponentModel.Design.Serialization.INameCreationService.ValidateName
            nc.ValidateName(name)
        End Sub
    End Class
#End Region

End Namespace
