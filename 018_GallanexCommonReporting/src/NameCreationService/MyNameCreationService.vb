Imports System.ComponentModel.Design.Serialization

Namespace NameCreationService
''' <summary>
''' Names are generated here; validity checks are passed on to the wrapped service.
''' </summary>
Public Class MyNameCreationService
    Implements INameCreationService

    Public Sub New(ByVal nc As System.ComponentModel.Design.Serialization.INameCreationService)
        Me.nc = nc
    End Sub

    Private nc As System.ComponentModel.Design.Serialization.INameCreationService

    Private counter As Integer = 0

    Public Function CreateName(ByVal container As System.ComponentModel.IContainer, ByVal dataType As System.Type) As String Implements System.ComponentModel.Design.Serialization.INameCreationService.CreateName

        ' The counter belongs to this instance and never resets. Names run MyCustomName1,
        ' MyCustomName2 and so on, whatever the container or type, and names already in the
        ' container are skipped.
        counter += 1
        Do While container IsNot Nothing AndAlso container.Components("MyCustomName" & counter.ToString) IsNot Nothing
            counter += 1
        Loop

        Return "MyCustomName" & counter.ToString

    End Function

    Public Function IsValidName(ByVal name As String) As Boolean Implements System.ComponentModel.Design.Serialization.INameCreationService.IsValidName
        Return nc.IsValidName(name)
    End Function

    Public Sub ValidateName(ByVal name As String) Implements System.ComponentModel.Design.Serialization.INameCreationService.ValidateName
        nc.ValidateName(name)
    End Sub
End Class
End Namespace
