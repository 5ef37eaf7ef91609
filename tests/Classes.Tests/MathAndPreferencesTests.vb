Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The math formulas (Math), the geocoding address (GeoCode) and the shared view
''' preferences (Preferences_View), with the host logged on to the sample database.
''' </summary>
<Collection("preference folders")>
Public Class MathAndPreferencesTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "classes-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly OldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
    Private ReadOnly App As Act.UI.ActApplication

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Folder, "config"))
        Dim Data As String = Path.Combine(Folder, "act.xml")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        App = New Act.UI.ActApplication
        App.Logon(Data, "Alex Reed", "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        App.Dispose()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", OldConfig)
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub

    Private Function AlexReed() As Act.Framework.Contacts.Contact
        Return App.ActFramework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000001")})(0)
    End Function

    ''' <summary>
    ''' A formula over an activity field, run with no activity form open (as at start-up): the expression
    ''' comes back empty, so the row is skipped, instead of the token being looked for again forever.
    ''' </summary>
    <Fact>
    Public Sub AnActivityFieldWithNoActivityFormEndsTheExpression()
        Dim Work As Threading.Tasks.Task(Of Object) = Threading.Tasks.Task.Run(Function() Math.GetExpression(Nothing, App.ActFramework, "[TBL_ACTIVITY.Regarding] + 1", Nothing, Nothing, Nothing, AlexReed(), Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CONTACT, Nothing))
        Assert.True(Work.Wait(20000), "the expression never ended")
        Assert.Equal(String.Empty, CStr(Work.Result))
    End Sub

    ''' <summary>A contact formula row with no override field (stored empty) is run, not aborted.</summary>
    <Fact>
    Public Sub AContactRowWithNoOverrideFieldRuns()
        Dim Table As New System.Data.DataTable("MathFunctions")
        For Each Name As String In {"Formula", "Functions", "ResultField", "OverRideField"}
            Table.Columns.Add(Name, GetType(String))
        Next
        Table.Columns.Add("Active", GetType(Boolean))
        Dim Row As System.Data.DataRow = Table.Rows.Add("", "", "[(none)]", DBNull.Value, True)

        Assert.Null(Math.CalculateMathRow(Nothing, App.ActFramework, Row, Nothing, Nothing, Nothing, AlexReed(), Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CONTACT, Nothing))
    End Sub

    ''' <summary>A street holding "&amp;" reaches the geocoding query escaped, so it does not end the address.</summary>
    <Fact>
    Public Sub AContactAddressEscapesAnAmpersand()
        Dim Contact As Act.Framework.Contacts.Contact = AlexReed()
        Contacts.GetContactFieldDescriptorByANY("Address 1", App.ActFramework).SetValue(Contact, "1 Mill & Yard")

        Assert.Equal("1+Mill+%26+Yard,,Springfield,IL,62701,", GeoCode.GetContactAddress(Contact, App.ActFramework))
    End Sub

    ''' <summary>
    ''' Shared view preferences, the first time the entity's shared folder is made: the entity's config file
    ''' of the older flat folder is copied in and its values are the ones read.
    ''' </summary>
    <Fact>
    Public Sub SharedViewPreferencesReadTheFileCopiedFromTheFlatFolder()
        Dim Workgroup As String = Path.Combine(Folder, "workgroup")
        Dim Own As New Preferences_View(Path.Combine(Folder, "prefs"), String.Empty, "Sample", "Contact", False, String.Empty)
        Own.SetValue("ColumnOrder", "Name,Phone")
        Directory.CreateDirectory(Path.Combine(Workgroup, "Gallanex", "Toolkit", "U1"))
        File.Copy(Own.ConfigFilenameCurrentDatabase, Path.Combine(Workgroup, "Gallanex", "Toolkit", "U1", "Contact.Config.xml"))

        Dim SharedPrefs As New Preferences_View(Path.Combine(Folder, "prefs"), Workgroup, "Sample", "Contact", True, "U1")
        Assert.Equal("Name,Phone", SharedPrefs.GetValue("ColumnOrder"))
    End Sub

End Class
