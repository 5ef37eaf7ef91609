Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The layout components (Gallanex.Common.Components), each placed as a layout places
''' it, with the host logged on to the sample database.
''' </summary>
Public Class ComponentsTests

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
    ''' The memo component bound to a contact field, once a layout has loaded (its edits are written back
    ''' from then on): moving to another contact shows that contact's text and leaves it as it was stored.
    ''' </summary>
    <Fact>
    Public Sub MemoComponentLeavesTheNextContactsFieldAsStored()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Field As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Address 1", App.ActFramework)
            Using Memo As New Gallanex.Common.Components.RichEditControlBaseGallanex
                Memo.TableName = ACTData.ACTTableName.Contacts
                Memo.FieldName = "Address 1"
                App.ApplicationState.CurrentContact = Contact(App, 3)  ' Sam Ortiz, shown in the box
                Dim LayoutLoaded As [Delegate] = CType(GetType(Act.UI.ActApplicationState).GetField("LayoutLoaded", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(App.ApplicationState), [Delegate])
                LayoutLoaded.DynamicInvoke(New Act.UI.LayoutDesigner.LayoutFileInfo With {.layoutType = Act.UI.LayoutDesigner.LayoutType.ContactDetailView})

                App.ApplicationState.CurrentContact = Contact(App, 1)  ' Alex Reed, Address 1 "1 Market Street"

                Assert.Equal("1 Market Street", CStr(Field.GetValue(App.ApplicationState.CurrentContact)))
                Assert.Equal("1 Market Street", CType(Memo.Controls.Find("usrRTFEditor", True)(0), usrRTFEditor).ValueTXT.Trim())
            End Using
        Finally
            App.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The cascading panel of a custom table whose pick-list source column holds a comma ("Region, North",
    ''' as the cascade wizard writes it, "source:field" pairs joined by "|"): a picker with its caption for
    ''' each of the table's fields named.
    ''' </summary>
    <Fact>
    Public Sub CascadingPanelBuildsAPickerForEachFieldWhenASourceColumnHoldsAComma()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Using Panel As New Gallanex.Common.Components.CascadingPanel
                Panel.EntityName = "PROJECTS"
                Panel.CascadingFields = "Region, North:ParentEntityName|City:ChildEntityName"

                Assert.Equal({"ParentEntityName :", "ChildEntityName :"}, Panel.Controls.OfType(Of CustomControls.LabelGallanex)().Select(Function(L) L.Text).ToArray())
                Assert.Equal(2, Panel.Controls.OfType(Of CustomControls.BaseControl)().Count())
            End Using
        Finally
            App.Dispose()
        End Try
    End Sub

End Class
