Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>The preferences a plug-in keeps in its folder's Config.xml (Preferences_Memory).</summary>
<Collection("preference folders")>
Public Class PreferencesMemoryTests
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

    ''' <summary>A value set is written at once and read back by the next instance over the folder; names are trimmed, a missing one reads empty.</summary>
    <Fact>
    Sub AValueSetIsReadBackByTheNextInstance()
        Dim Prefs As String = Path.Combine(Folder, "prefs")
        Dim First As New Preferences_Memory(Prefs, String.Empty, "Sample")
        First.SetValue("LastView", "Calendar")
        First.SetValue("LastView", "Task List")

        Dim Second As New Preferences_Memory(Prefs, String.Empty, "Sample")
        Assert.Equal("Task List", Second.GetValue(" LastView "))
        Assert.Equal(String.Empty, Second.GetValue("NoSuchPreference"))
    End Sub

End Class
