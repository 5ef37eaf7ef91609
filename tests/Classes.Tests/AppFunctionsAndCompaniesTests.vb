Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' ACTAPPFunctions and Companies (the built 006 copies), with the host logged on to a working
''' copy of the sample database.
''' </summary>
Public Class AppFunctionsAndCompaniesTests

    Private Shared Function SampleCopy() As String
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Return File
    End Function

    ''' <summary>
    ''' A host menu item replaced with a text of the add-on's own shows that text on its "GALLANEX:" copy, and the
    ''' host's item is hidden.
    ''' </summary>
    <Fact>
    Public Sub AReplacedMenuItemShowsTheRequestedText()
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(SampleCopy(), "Alex Reed", "")
        Try
            Dim Urn As String = "act-ui://com.act/application/menu/file/print"
            ACTAPPFunctions.ReplaceMenuItem(Urn, "Print with Gallanex...", Sub(Command As String)
                                                                           End Sub, App)

            Dim Menus = App.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection
            Assert.Equal("Print with Gallanex...", Menus.Item("GALLANEX:" & Urn).Text)
            Assert.False(Menus.Item(Urn).IsVisible)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A company field named as table.field (as merge fields and formulas name it) is found by its field part.
    ''' </summary>
    <Fact>
    Public Sub ACompanyFieldNamedWithItsTableIsFound()
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(SampleCopy(), "Alex Reed", "")
        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Budget", "Budget", Act.Framework.RecordType.Company, Act.Framework.Database.FieldDataType.Currency))
        Framework.Database.UnlockDatabase()

        Dim Found As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_CUSTOMER.Budget", Framework)

        Assert.NotNull(Found)
        Assert.Equal("Budget", Found.ColumnName)
    End Sub

End Class
