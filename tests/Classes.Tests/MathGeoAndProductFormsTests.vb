Imports System.Data
Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The math formulas (Math, the built 006 copy) and the custom table schema
''' (DataSchema, the built 008 copy), with the host logged on to the sample database.
''' </summary>
Public Class MathGeoAndProductFormsTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>
    ''' A change to a contact field named "Owner's Share" looks up the formulas that use it instead of
    ''' failing on the apostrophe in the filter, so the formulas after the change still run.
    ''' </summary>
    <Fact>
    Public Sub AChangedFieldWithAnApostropheInItsNameFindsItsFormulas()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Owner's Share", "Owner's Share", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Decimal))
        Framework.Database.UnlockDatabase()
        Dim Field As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Owner's Share", Framework)
        Assert.NotNull(Field)
        Dim Contact As Act.Framework.Contacts.Contact = Framework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000001")})(0)

        Dim Table As New DataTable("MathFunctions")
        For Each Name As String In {"Name", "Formula", "Functions", "ResultField", "OverRideField"}
            Table.Columns.Add(Name, GetType(String))
        Next
        Table.Columns.Add("OrderID", GetType(Integer))
        Table.Columns.Add("Active", GetType(Boolean))
        Table.Columns.Add("ActiveFieldChanged", GetType(Boolean))
        Table.Rows.Add("Net", "RETURN 100 - [TBL_CONTACT.Owner's Share]", "", "[(none)]", "", 1, False, True)
        Dim Functions As New DataSet
        Functions.Tables.Add(Table)

        Dim Failure As Exception = Record.Exception(Sub() Math.CalculateValueChanged(Nothing, Framework, Functions, Nothing, Nothing, Nothing, Contact, Nothing, Nothing, Nothing, Nothing, Field, ACTData.ACTTableName.TBL_CONTACT, Nothing))
        Assert.Null(Failure)
    End Sub

    ''' <summary>
    ''' A custom table without the parent/child fields gets them added on request, and the check
    ''' then reports the table as ready.
    ''' </summary>
    <Fact>
    Public Sub AddingTheRequiredFieldsReportsSuccess()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Assert.NotNull(Framework.CustomEntities.CreateCustomSubEntity("ORDERS", "Orders", 1, False, "Customer orders"))
        Assert.False(DataSchema.RequiredFieldsExists(CustomSubEntity.GetEntityManager(Framework, "ORDERS")))

        Assert.True(DataSchema.CheckForRequiredFields(Framework, "ORDERS", False))
        Assert.True(DataSchema.RequiredFieldsExists(CustomSubEntity.GetEntityManager(Framework, "ORDERS")))
    End Sub

    ''' <summary>The Automobiles demo makes its table from its schema and adds its three cars to My Record.</summary>
    <Fact>
    Public Sub TheAutomobilesDemoAddsItsCarsToMyRecord()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Assert.True(DataSchema.PopulateDemoData(App.ActFramework, Nothing, DataSchema.AutoDemo1, New ModuleOptions.AvailViewsDataTable(), App, False))

        Dim Manager = CustomSubEntity.GetEntityManager(App.ActFramework, "Automobiles")
        Dim Cars = CustomSubEntity.GetEntityList(Manager, App.ActFramework.Contacts.GetMyRecord(), Nothing, Nothing)
        Assert.Equal({"Chevy", "Ferrari", "Triumph"}, Cars.Cast(Of CustomSubEntityGallanex).Select(Function(Car) CStr(CustomSubEntity.GetFieldDescriptorByAlias("Make", Manager).GetValue(Car))).OrderBy(Function(Make) Make))
    End Sub

End Class
