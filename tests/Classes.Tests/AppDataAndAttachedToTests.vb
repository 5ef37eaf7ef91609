Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' ACTAPPFunctions and Contacts (the built 006 copies), with the host logged on to the sample database.
''' </summary>
Public Class AppDataAndAttachedToTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Private Shared Function LogOnApplication() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function AddContactField(ByVal Framework As Act.Framework.ActFramework, ByVal Name As String, ByVal Type As Act.Framework.Database.FieldDataType) As Act.Framework.Contacts.Contact
        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor(Name, Name, Act.Framework.RecordType.Contact, Type))
        Framework.Database.UnlockDatabase()
        For Each c As Act.Framework.Contacts.Contact In Framework.Contacts.GetContacts(Nothing)
            Return c
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A toolbar button added with a small and a large image shows each at its size (the small image was given for both).
    ''' </summary>
    <Fact>
    Public Sub ToolbarButtonKeepsItsSmallAndLargeImages()
        Dim App As Act.UI.ActApplication = LogOnApplication()
        Try
            Dim Urn As String = "act-ui://com.gallanex/toolbar/contactdetail/images"
            Using Small As New Drawing.Bitmap(16, 16), Large As New Drawing.Bitmap(32, 32)
                ACTAPPFunctions.AddToolBarItem("Contact Detail Toolbar", Urn, "Labels", "Print Labels", Small, Large, App, False)

                Dim Button As Act.UI.Core.CommandBarControl = App.Explorer.CommandBarCollection.Item("Contact Detail Toolbar").ControlCollection.Item(Urn)
                Assert.Same(Small, Button.SmallImage)
                Assert.Same(Large, Button.LargeImage)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>A merge field of a contact's money field shows the amount with its cents (it was rounded to whole units).</summary>
    <Fact>
    Public Sub ContactMoneyValueKeepsItsCents()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Contact As Act.Framework.Contacts.Contact = AddContactField(Framework, "Deposit", Act.Framework.Database.FieldDataType.Money)
        Contacts.GetContactFieldDescriptorByANY("Deposit", Framework).SetValue(Contact, 12.34D)
        Contact.Update()

        Assert.Equal(12.34D.ToString("c"), Contacts.GetTableValue(Framework, "Deposit", Contact, "-", Nothing))
    End Sub

    ''' <summary>
    ''' An empty e-mail field in a math formula gives the empty-text token, as the other empty text fields do
    ''' (it gave the token in quotes, a literal text "String.Empty").
    ''' </summary>
    <Fact>
    Public Sub EmptyEmailFieldGivesTheFormulasEmptyToken()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Contact As Act.Framework.Contacts.Contact = AddContactField(Framework, "Billing Mail", Act.Framework.Database.FieldDataType.Email)

        Assert.Equal("String.Empty", Contacts.GetTableValueforMathFormula(Framework, "Billing Mail", Contact, ""))
    End Sub

End Class
