Imports System.Data
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (usrViewGeneric.36,
''' .39 and .43).
''' </summary>
Public Class GenericViewSelectAllAndEditModeTests

    Private Shared Function Invoke(ByVal View As usrViewGeneric, ByVal Name As String, ParamArray Args() As Object) As Object
        Return GetType(usrViewGeneric).GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(View, Args)
    End Function

    ''' <summary>
    ''' In an activity list with the reschedule keys on and no row selected, Ctrl+A still selects every row.
    ''' </summary>
    <Fact>
    Public Sub CtrlASelectsAllWithTheRescheduleKeysOnAndNoRowSelected()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Dim View As New usrViewGeneric(App, App.ActFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ViewAndLink, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Linked,
                                               Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.PlugIn, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact",
                                               Preferences, True, String.Empty, String.Empty, String.Empty)
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                GetType(usrViewGeneric).GetField("HostTableName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(View, Gallanex.Common.Classes.ACTData.ACTTableName.Activities)
                Preferences.SetValue("TaskList.RescheduleActivitiesWithKeys", "TRUE")

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Grid.SelectedItems.Clear()
                DirectCast(Grid, DataGridView).CurrentCell = Nothing
                Assert.Equal(0, Grid.SelectedItems.Count)
                Invoke(View, "GridEX1_KeyDown", Grid, New KeyEventArgs(Keys.Control Or Keys.A))
                Assert.Equal(Grid.RowCount, Grid.SelectedItems.Count)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The edit-mode command switches an editable list to read-only.
    ''' </summary>
    <Fact>
    Public Sub TheEditModeToggleTurnsEditingOff()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Grid.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                Invoke(View, "ToggleEditMode")
                Assert.Equal(Janus.Windows.GridEX.InheritableBoolean.False, Grid.AllowEdit)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Select All on the queries panel leaves the stored color rules as they were.
    ''' </summary>
    <Fact>
    Public Sub SelectAllOnTheQueriesPanelLeavesTheColorRulesAlone()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                Dim File As String = DirectCast(GetType(usrViewGeneric).GetField("PreferencesEntity", Flags).GetValue(View), Gallanex.Common.Classes.Preferences_View).ColorRulesFileName
                Dim ColorRules As DataSet = DirectCast(GetType(usrViewGeneric).GetField("dsColorsRule", Flags).GetValue(View), DataSet)
                Dim Rule As DataRow = ColorRules.Tables("Rules").NewRow()
                Rule("Key") = "Overdue"
                Rule("isEnabled") = False
                ColorRules.Tables("Rules").Rows.Add(Rule)
                ColorRules.WriteXml(File, XmlWriteMode.WriteSchema)

                Invoke(View, "mnuSelectAll_Click", New Control With {.Tag = "GridEX_Queries"}, Nothing)
                Dim Stored As New DataSet
                Stored.ReadXml(File)
                Assert.Equal(False, Stored.Tables("Rules").Select("Key = 'Overdue'")(0)("isEnabled"))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
