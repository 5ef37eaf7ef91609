Imports System.Data
Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The stored preferences (Preferences_Impact, Preferences_Memory and
''' Preferences_Calendar, the built 006 copies, and 007's Preferences_TaskList), each over a fresh
''' preference folder.
''' </summary>
<Collection("preference folders")>
Public Class PreferencesTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "classes-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly OldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Folder, "config"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", OldConfig)
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub

    ''' <summary>A formula saved for the products entity (PRODUCT_SERVICE) is the one read back by the next instance.</summary>
    <Fact>
    Public Sub ProductFormulasSavedAreReadBack()
        Dim Prefs As String = Path.Combine(Folder, "prefs")
        Dim Workgroup As String = Path.Combine(Folder, "workgroup")
        Directory.CreateDirectory(Workgroup)
        Dim First As New Preferences_Impact(Prefs, Workgroup, "Sample")
        Dim Formulas As DataSet = First.GetMathFunctionsDataSet("PRODUCT_SERVICE")
        Dim Row As DataRow = Formulas.Tables(0).NewRow
        Row("Formula") = "return [TBL_PRODUCTS.Price] * 2 ;"
        Row("Active") = True
        Formulas.Tables(0).Rows.Add(Row)
        First.SaveMathFunctionsDataSet(Formulas, "PRODUCT_SERVICE")

        Dim Read As DataTable = New Preferences_Impact(Prefs, Workgroup, "Sample").GetMathFunctionsDataSet("PRODUCT_SERVICE").Tables(0)
        Assert.Equal(New String() {"return [TBL_PRODUCTS.Price] * 2 ;"}, Read.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Formula"))).ToArray)
    End Sub

    ''' <summary>A name given with a leading space is stored trimmed, so setting it again updates the one stored value.</summary>
    <Fact>
    Public Sub AValueSetTwiceUnderAPaddedNameIsUpdated()
        Dim Prefs As String = Path.Combine(Folder, "prefs")
        Dim First As New Preferences_Memory(Prefs, String.Empty, "Sample")
        First.SetValue(" LastView", "Calendar")
        First.SetValue(" LastView", "Task List")

        Assert.Equal("Task List", New Preferences_Memory(Prefs, String.Empty, "Sample").GetValue("LastView"))
    End Sub

    ''' <summary>A calendar config file that holds one name twice is rebuilt from the defaults, which then read as usual.</summary>
    <Fact>
    Public Sub ACalendarConfigWithARepeatedNameReadsTheDefaults()
        Dim Prefs As String = Path.Combine(Folder, "prefs")
        Directory.CreateDirectory(Prefs)
        Dim Row As String = "<ConfigDataSet><id>0</id><PreferenceName>MasterSwitch</PreferenceName><PreferenceValue>FALSE</PreferenceValue></ConfigDataSet>"
        File.WriteAllText(Path.Combine(Prefs, "Gallanex.UI.Impact.Calendar.v12.Config.xml"), "<NewDataSet>" & Row & Row & "</NewDataSet>")

        Dim Calendar As New Preferences_Calendar(Prefs, String.Empty, "Sample")
        Assert.Equal("TRUE", Calendar.GetValue("MasterSwitch"))
    End Sub

    ''' <summary>A task list made without a shared root, with shared preferences on as by default, reads its layouts from its own folder.</summary>
    <Fact>
    Public Sub ATaskListWithoutASharedRootReadsItsLayoutsFromItsOwnFolder()
        Dim TaskList As New Preferences_TaskList(Path.Combine(Folder, "prefs"), String.Empty, "Sample", String.Empty)

        Assert.True(TaskList.SharedPreferences)
        Assert.Equal(TaskList.PreferenceFolder, TaskList.AppLayoutFolder)
    End Sub

End Class
