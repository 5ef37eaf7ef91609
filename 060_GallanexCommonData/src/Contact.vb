' Wraps one Act contact so callers can read and write its fields by column name, then persist
' them. Getvalue and setvalue find a field descriptor by scanning the framework's contact field
' descriptors on each call. Changes stay on the wrapped contact until save calls Update.
Imports System
Imports System.Data

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Core
Imports Act.Framework.Data
Imports Act.Framework.Events
Imports Act.Framework.Events.EventArgs
Imports Act.Framework.MutableEntities
Imports Act.Framework.Reports
Imports Gallanex.Common.Classes

Friend Class contact

    ''' <summary>
    ''' The wrapped contact that every read, write and save acts on.
    ''' </summary>
    Private _ret As Act.Framework.Contacts.Contact
    Private hostframework As Act.Framework.ActFramework
    Public Sub New(hostframework As Act.Framework.ActFramework, contact As Act.Framework.Contacts.Contact)
        _ret = contact
        Me.hostframework = hostframework
    End Sub

    Public Function save() As Boolean
        _ret.Update()
        ' The result is True whenever Update returns without throwing.
        Return True
    End Function
    Public Function getvalue(fieldname As String) As Object

        Dim mutableentityfielddescriptor As ContactFieldDescriptor
        mutableentityfielddescriptor = getcontactfielddescriptorbycolumnname(hostframework, fieldname)
        ' Callers must pass an existing column name, because the lookup returns Nothing otherwise.
        Return mutableentityfielddescriptor.GetValue(_ret)


    End Function
    Public Function setvalue(fieldname As String, value As Object) As Object

        Dim mutableentityfielddescriptor As ContactFieldDescriptor
        mutableentityfielddescriptor = getcontactfielddescriptorbycolumnname(hostframework, fieldname)
        mutableentityfielddescriptor.SetValue(_ret, value)
        ' The value is read back after setting it, so the caller sees what the descriptor stored.
        Return mutableentityfielddescriptor.GetValue(_ret)


    End Function

    Private Function getcontactfielddescriptorbycolumnname(hostframework As Act.Framework.ActFramework, scolumnname As String) As ContactFieldDescriptor

        Dim mutableentityfielddescriptor As ContactFieldDescriptor
        Dim mutableentityfielddescriptors() As ContactFieldDescriptor = hostframework.Contacts.GetContactFieldDescriptors()
        For Each mutableentityfielddescriptor In mutableentityfielddescriptors
            ' Both sides are uppercased, so "email" matches "EMAIL", and the first match wins.
            If (scolumnname.ToUpper = mutableentityfielddescriptor.ColumnName.ToUpper) Then
                Return mutableentityfielddescriptor

            End If
        Next
        Return Nothing
    End Function

    Public Property fullname As String
        Get
            Return _ret.FullName
        End Get
        Set(value As String)
            _ret.FullName = value
        End Set
    End Property


End Class
