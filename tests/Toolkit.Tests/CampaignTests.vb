Imports System.IO
Imports System.Reflection
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The campaign editor as the settings window opens it (an automation over a group of contacts), saved with its
''' Save button and run as the window's Run Now runs it (Automation.OnSchedule), on the sample database.
''' </summary>
Public Class CampaignTests

    Friend Shared Function Part(ByVal form As Object, ByVal name As String) As Object
        Return form.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(form, Nothing)
    End Function

    ''' <summary>
    ''' Makes a campaign that schedules a call for each contact of the Customers group (at most SendCount a run),
    ''' saves it, runs it and gives the number of calls each sample contact got, by name.
    ''' </summary>
    Private Shared Function SaveAndRun(ByVal SendCount As String) As Dictionary(Of String, Integer)
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(CampaignTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            ' The preferences the run reads (as Automation.OnSchedule makes them).
            Dim Preferences As New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                      Framework.SupplementalFileManager.Workgroup.Path.ToString, Framework.CurrentDatabase)
            Preferences.CurrentDatabaseName = Framework.CurrentDatabase
            Dim ID As String = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper
            Dim Regarding As String = "Campaign follow-up " & ID

            Dim Editor As New frmCampaignEditor(App, Framework, ACTData.ACTTableName.Contacts, "", Preferences,
                                                GallanexEnumorators.AutomationType.Automation, Preferences.GetAutomationDataSet(""), ID, "Call the customers", "", "", "", True)
            Try
                Part(Editor, "cboActionType").SelectedValue = "ACTIVITY"
                Part(Editor, "cboType").SelectedValue = frmCampaignEditor.LookupTypes.Group
                Dim Tree As TreeView = CType(Part(Editor, "treeGroup"), TreeView)
                Tree.SelectedNode = Tree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Customers")
                Part(Editor, "cboActivityType").SelectedValue = "Call"
                Part(Editor, "cboRegarding").Text = Regarding
                Part(Editor, "numAutoSendCount").Text = SendCount
                Part(Editor, "bBSave").PerformClick()
            Finally
                Editor.Dispose()
            End Try
            Assert.Equal("ACTIVITY", Preferences.GetAutomationDataSet("").Tables(0).Select("ID = '" & ID & "'").Single()("Action_Type").ToString)

            Gallanex.Common.Toolkit.Automation.OnSchedule(Framework, ID, False)

            Dim Calls As New Dictionary(Of String, Integer)
            For Each Contact As Act.Framework.Contacts.Contact In Framework.Contacts.GetContacts(Nothing)
                Calls(Contact.FullName) = Framework.Activities.GetActivitiesForContact(Contact).Cast(Of Act.Framework.Activities.Activity).Count(Function(a) a.Regarding = Regarding)
            Next
            Return Calls
        Finally
            App.Close()
        End Try
    End Function

    <Fact>
    Public Sub CampaignSavedAndRunSchedulesACallForEachContactOfItsGroup()
        Dim Calls As Dictionary(Of String, Integer) = SaveAndRun("20")
        For Each Contact As KeyValuePair(Of String, Integer) In Calls
            Assert.Equal(If(Contact.Key = "Lee Carter" OrElse Contact.Key = "Pat Nguyen", 1, 0), Contact.Value)
        Next
    End Sub

    ''' <summary>The send count saved with the campaign caps the contacts one run reaches.</summary>
    <Fact>
    Public Sub SendCountLimitsTheContactsOfARun()
        Assert.Equal(1, SaveAndRun("1").Values.Sum())
    End Sub

End Class
