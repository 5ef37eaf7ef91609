' Builds a Windows form whose constructor logs on to an ACT! database through ActFramework and
' loads a contact list. The framework session and the list are kept in fields, so later code works
' against the same logged-on session.
Imports Gallanex.Common.Classes
Imports Act.Framework.Contacts
Imports Act.Framework
Imports Gallanex.Common
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX

Public Class Form2
    ''' <summary>
    ''' Filled once in the constructor from HostFramework, so it depends on LogOn having run first.
    ''' </summary>
    Private ContactList As Act.Framework.Contacts.ContactList
    ''' <summary>
    ''' Must be logged on before its Contacts can be queried.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    Private Property EntityBindingSource() As BindingSource

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Created before the logon, so the property is set even if LogOn throws.
        EntityBindingSource = New BindingSource
        Me.HostFramework = New ActFramework()
        ' If LogOn throws, nothing here catches it, so creating the form fails.
        Me.HostFramework.LogOn("\\fileserver.example\Demo-database files\Demo.pad", "Demo User", "")
        ' Contacts are requested only after LogOn.
        Me.ContactList = Me.HostFramework.Contacts.GetContacts(Nothing)
        If False Then


            Me.GridEX1.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX1.RootTable.Columns
                col.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Unbound
            Next
            Dim newFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("CREATEUSERNAME", Me.HostFramework)
            ContactList.FieldDescriptors.Add(newFieldDescriptor)

            EntityBindingSource.DataSource = Me.ContactList
            Me.contactsDataGridView.DataSource = EntityBindingSource

            Dim records As Collections.ArrayList
            records = New Collections.ArrayList
            For ix As Integer = 1 To Me.ContactList.Count
                records.Add(ix)
            Next

            GridEX1.SetDataBinding(records, "")


            If IO.File.Exists("c:\testGridEx.xml") Then
            Else
                GridEX1.RetrieveStructure()
                Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts("c:\testGridEx.xml", GridEX1)
            End If
            Try

            Catch ex As Exception
                Dim s As String
                s = "s"
            End Try



        End If
    End Sub
End Class
