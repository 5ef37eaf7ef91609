' Wraps an existing name-creation service. New component names come from a per-instance counter as
' MyCustomName plus a number, while IsValidName and ValidateName pass straight to the wrapped
' service.
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.ComponentModel.Design

Namespace NameCreationService
    Public Class MyNameCreationService
        Implements INameCreationService

        Dim nc As INameCreationService
        Dim counter As Integer = 0
        Public Sub New(ByVal nc As INameCreationService)
            Me.nc = nc
        End Sub


        Public Function CreateName(ByVal container As IContainer, ByVal dataType As Type) As String Implements System.ComponentModel.Design.Serialization.INameCreationService.CreateName
            ' The counter only grows and dataType is not used; names already in the container are
            ' skipped, so with the counter at 0 and MyCustomName1 taken the result is
            ' MyCustomName2. A null container skips the check.
            counter = counter + 1
            Do While container IsNot Nothing AndAlso container.Components("MyCustomName" & counter.ToString) IsNot Nothing
                counter = counter + 1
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
