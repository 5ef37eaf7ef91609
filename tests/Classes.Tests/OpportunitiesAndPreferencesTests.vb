Imports System.Data
Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' Opportunities (the built 008 copies) and the stored preferences (Preferences_View and
''' Preferences_Impact, the built 006 and 008 copies): the opportunities with the host logged on to the sample
''' database, the preferences each over a fresh preference folder (whose Windows paths need Mono's path mapping,
''' MONO_IOMAP=all, as build.sh runs the tests).
''' </summary>
<Collection("preference folders")>
Public Class OpportunitiesAndPreferencesTests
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

    ''' <summary>Looking up an opportunity field the database does not have finds none (it threw MissingMemberException).</summary>
    <Fact>
    Public Sub AnOpportunityFieldTheDatabaseLacksIsNotFound()
        Assert.Null(Opportunities.GetOpportunityFieldDescriptorByANY("Budget", LogOn()))
    End Sub

    ''' <summary>An opportunity whose only activity is cleared shows its activities as all closed, 1 (it showed 0); with one open as well, half, 0.5.</summary>
    <Fact>
    Public Sub AnOpportunityWithOnlyClearedActivitiesShowsThemAllClosed()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Opportunity As Act.Framework.Opportunities.Opportunity = Framework.Opportunities.GetOpportunities().Cast(Of Act.Framework.Opportunities.Opportunity)().First(Function(o) o.Name = "Tool supply 2025")
        ' The cleared to-do "Send catalogue", linked to the opportunity.
        Dim Todo As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000003"), Act.Framework.Activities.FirstInstanceRestriction.All, False)
        Todo.SetOpportunities(Framework.Opportunities.GetOpportunityAsOpportunityList(Opportunity))
        Todo.Update()
        Dim Table As New DataTable
        Opportunities.AddColumnsFromDescriptorsMutable(Framework, Table)
        Dim Row As DataRow = Table.Rows.Add()

        ' Called by reflection: the test project does not reference the Janus library of its grid parameter.
        GetType(Opportunities).GetMethod("PopulateOpportunityRowGridExMutable").Invoke(Nothing, New Object() {Framework, Row, Opportunity, Nothing, "", Nothing, True, False, False, False, False, False, False})

        Assert.Equal(1D, CDec(Row("OPPORTUNITY ActivitiesClosedPercentage")))

        ' With the open sample meeting linked too, half of them are closed (the column's whole numbers rounded it to 0).
        Dim Meeting As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000002"), Act.Framework.Activities.FirstInstanceRestriction.All, False)
        Meeting.SetOpportunities(Framework.Opportunities.GetOpportunityAsOpportunityList(Opportunity))
        Meeting.Update()
        Row = Table.Rows.Add()
        GetType(Opportunities).GetMethod("PopulateOpportunityRowGridExMutable").Invoke(Nothing, New Object() {Framework, Row, Opportunity, Nothing, "", Nothing, True, False, False, False, False, False, False})

        Assert.Equal(0.5D, CDec(Row("OPPORTUNITY ActivitiesClosedPercentage")))
    End Sub

    ''' <summary>View preferences asked to be shared when no shared folder is set read the local defaults (they read nothing).</summary>
    <Fact>
    Public Sub SharedViewPreferencesWithoutASharedFolderReadTheLocalDefaults()
        Dim View As New Preferences_View(Path.Combine(Folder, "prefs"), String.Empty, "Sample", "CONTACT", True, String.Empty)

        Assert.Equal("TRUE", View.GetValue("Toolbar.Visible"))
    End Sub

    ''' <summary>A custom-views file that cannot be read is left as it is (it was replaced by an empty one, losing the user's views).</summary>
    <Fact>
    Public Sub AnUnreadableCustomViewsFileIsKept()
        Dim Prefs As New Preferences_Impact(Path.Combine(Folder, "prefs"), String.Empty, "Sample")
        ' Cut off in the middle of a row, as an interrupted save leaves it.
        Dim Text As String = "<NewDataSet><CustomViews><DisplayName>Projects</DisplayName><Name>PROJECTS</Name>"
        File.WriteAllText(Prefs.CustomViewFileName, Text)

        Prefs.GetSubEntitiesDataSet(LogOn())

        Assert.Equal(Text, File.ReadAllText(Prefs.CustomViewFileName))
    End Sub

    ''' <summary>
    ''' The plug-in's preferences load when an old CustomViews folder cannot be moved onto the existing
    ''' CurrentDatabase folder (every setting read as nothing).
    ''' </summary>
    <Fact>
    Public Sub PreferencesLoadWhenTheOldCustomViewsFolderCannotBeMoved()
        Dim Prefs As String = Path.Combine(Folder, "prefs")
        ' A run for the database Sample made CurrentDatabase; an older version left CustomViews.
        Dim Earlier As New Preferences_Impact(Prefs, String.Empty, "Sample")
        Directory.CreateDirectory(Earlier.PreferenceFolder & "CustomViews\")
        File.WriteAllText(Earlier.PreferenceFolder & "CustomViews\CustomViews.xml", "<NewDataSet />")

        Dim Plugin As New Preferences_Impact(Prefs, String.Empty)

        Assert.Equal("TRUE", Plugin.GetValue("MasterSwitch"))
    End Sub

End Class
