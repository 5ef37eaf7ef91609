Imports System.IO
Imports Xunit

''' <summary>
''' 057 AssociatorUpgrade's preferences: a name given with spaces around it is stored under the trimmed
''' name, the one the lookup uses, so setting it a second time updates that row (it added a second row, which the key
''' on the name refused).
''' </summary>
Public Class AssociatorPreferencesTests

    <Fact>
    Public Sub NameWithSpacesAroundItIsSetTwice()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "associator-prefs-" & Guid.NewGuid().ToString("N")) & "/"
        Try
            Dim Preferences As New Gallanex.Custom.AssociatorUpgrade.Preferences_Custom(Folder, Folder)
            Preferences.SetValue(" LastLayout ", "A")
            Preferences.SetValue(" LastLayout ", "B")
            Assert.Equal("B", Preferences.GetValue("LastLayout"))
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
