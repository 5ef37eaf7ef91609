Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The attach-to boxes (CustomControls.AttachedTo), placed on a record of a custom table
''' as an edit form places them, with the host logged on to the sample database.
''' </summary>
Public Class AttachedToAndBaseControlTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function Contact(ByVal App As Act.UI.ActApplication, ByVal Number As Integer) As Act.Framework.Contacts.Contact
        Return App.ActFramework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-00000000000" & Number)})(0)
    End Function

    ''' <summary>
    ''' An editable attach-to box on the contacts' Address 1 of a project linked to two contacts shows both
    ''' addresses joined; leaving it leaves each contact's address as it was stored.
    ''' </summary>
    <Fact>
    Public Sub LeavingTheBoxOfTwoContactsLeavesTheirFieldsAsStored()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Manager = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
            Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
            Item.SetContacts(Framework.Contacts.GetContactsByID(Nothing, {Contact(App, 1).ID, Contact(App, 3).ID}))
            Item.Update()
            Dim Field As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Address 1", Framework)
            Dim Source As New BindingSource

            Using Box As New CustomControls.AttachedTo
                Box.ACTTable = "Contact"
                Box.ACTField = "Address 1"
                Box.AllowUpdate = True
                Box.HostApplication = App
                Box.HostFramework = Framework
                Box.EntityManager = Manager
                Box.EntityBindingSource = Source
                Source.DataSource = New List(Of CustomSubEntityGallanex) From {Item}
                Assert.Contains("40 Mill Road", Box.Text)
                Assert.Contains("1 Market Street", Box.Text)

                GetType(Control).GetMethod("OnValidating", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Box, {New CancelEventArgs()})
            End Using

            Assert.Equal("1 Market Street", CStr(Field.GetValue(Contact(App, 1))))
            Assert.Equal("40 Mill Road", CStr(Field.GetValue(Contact(App, 3))))
        Finally
            App.Dispose()
        End Try
    End Sub

End Class
