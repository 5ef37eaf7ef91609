Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The list of custom sub-entities (tabs, views, calendars) that Preferences_StandAlone keeps in
''' CustomViews.xml, synced with the custom sub-entities of the database.
''' </summary>
<Collection("preference folders")>
Public Class CustomViewsTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "classes-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly OldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' The preferences' support folder (application data) goes below the test folder, not $HOME.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Folder, "config"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", OldConfig)
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub

    Private Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Folder, "act.xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>A new custom sub-entity gets a row (tab and view, no menu) that is kept in the file; one that is gone loses its row.</summary>
    <Fact>
    Sub SubEntitiesAreSyncedIntoTheCustomViewsFile()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Framework.CustomEntities.CreateCustomSubEntity("PROJECTS", "Projects", Nothing, False, "Customer projects")
        Dim Prefs As New Preferences_StandAlone(Folder & Path.DirectorySeparatorChar)
        Dim Stale As DataSet = Prefs.CreateSubEntitiesDataset(Prefs.AppCustomViewsFolder & "CustomViews.xml")
        Stale.Tables("CustomViews").Rows.Add(Guid.NewGuid(), Nothing, Nothing, "Old", "OLDTABLE")
        Prefs.SaveSubEntitiesDataSet(Stale)

        Dim Views As DataTable = Prefs.GetSubEntitiesDataSet(Framework).Tables("CustomViews")

        Assert.Equal(1, Views.Rows.Count)
        Dim Row As DataRow = Views.Rows(0)
        Assert.Equal("PROJECTS", Row("Name"))
        Assert.Equal("Projects", Row("DisplayName"))
        Assert.True(CBool(Row("Tab")))
        Assert.True(CBool(Row("View")))
        Assert.False(CBool(Row("Menu")))
        Dim Saved As New DataSet
        Saved.ReadXml(Prefs.AppCustomViewsFolder & "CustomViews.xml")
        Assert.Equal("PROJECTS", Saved.Tables("CustomViews").Rows(0)("Name"))
        Assert.Equal(1, Saved.Tables("CustomViews").Rows.Count)
    End Sub

    ''' <summary>A stored row matches its sub-entity in any case: it is refreshed, not added again.</summary>
    <Fact>
    Sub AStoredRowMatchesItsSubEntityInAnyCase()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Framework.CustomEntities.CreateCustomSubEntity("PROJECTS", "Projects", Nothing, False, "Customer projects")
        Dim Prefs As New Preferences_StandAlone(Folder & Path.DirectorySeparatorChar)
        Dim Stored As DataSet = Prefs.CreateSubEntitiesDataset(Prefs.AppCustomViewsFolder & "CustomViews.xml")
        Stored.Tables("CustomViews").Rows.Add(Guid.NewGuid(), Nothing, Nothing, "Old name", "Projects", "", "", False, True, False)
        Prefs.SaveSubEntitiesDataSet(Stored)

        Dim Views As DataTable = Prefs.GetSubEntitiesDataSet(Framework).Tables("CustomViews")

        Assert.Equal(1, Views.Rows.Count)
        Assert.Equal("Projects", Views.Rows(0)("DisplayName"))
        Assert.Equal("Customer projects", Views.Rows(0)("Description"))
        Assert.False(CBool(Views.Rows(0)("Tab")))
        Assert.True(CBool(Views.Rows(0)("Menu")))
    End Sub

End Class
