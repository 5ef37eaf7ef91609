Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The stored preferences (Preferences_Memory and Preferences_Impact, the
''' built 006 copies), each over a fresh preference folder.
''' </summary>
<Collection("preference folders")>
Public Class PreferencesAndEntityFormsTests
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

    ''' <summary>A memory config file that holds one name twice is rebuilt from the defaults, which then read as usual.</summary>
    <Fact>
    Public Sub AMemoryConfigWithARepeatedNameReadsTheDefaults()
        Dim Prefs As String = Path.Combine(Folder, "prefs")
        Directory.CreateDirectory(Prefs)
        Dim Row As String = "<ConfigDataSet><id>0</id><PreferenceName>MasterSwitch</PreferenceName><PreferenceValue>FALSE</PreferenceValue></ConfigDataSet>"
        File.WriteAllText(Path.Combine(Prefs, "Config.xml"), "<NewDataSet>" & Row & Row & "</NewDataSet>")

        Assert.Equal("Image And Text", New Preferences_Memory(Prefs, String.Empty, "Sample").GetValue("ToolBarDisplayStyle"))
    End Sub

    ''' <summary>An Impact preference set twice under a name with a leading space keeps the second value.</summary>
    <Fact>
    Public Sub AnImpactValueSetTwiceUnderAPaddedNameIsUpdated()
        Dim Prefs As String = Path.Combine(Folder, "prefs")
        Dim First As New Preferences_Impact(Prefs, String.Empty, "Sample")
        First.SetValue(" LastView", "Calendar")
        First.SetValue(" LastView", "Task List")

        Assert.Equal("Task List", New Preferences_Impact(Prefs, String.Empty, "Sample").GetValue("LastView"))
    End Sub

End Class
