' Drives a settings page for calendar timelines, resource sets and project or activity tables by
' tying WinForms events to preference stores and dialogs. Choosing a tier interval refills that
' tier's format combo with pairs of a sample label and a format string, and the tier count and the
' auto adjust box decide which tier groups can be edited. The order list is reordered in place by
' the move buttons. In resources mode a double click opens a resource set builder filled from a
' saved .res file, then reloads the sets and the list. The project buttons open table, form and
' interface designers for the selected custom table, then call LoadPreferences, and they share
' PreferencesToolkit and oDSSubEntities with each other.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities

Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Page Layout "

    ''' <summary>
    ''' Auto adjust takes over the tier settings, so both manual tier groups are locked while the
    ''' box is checked and unlocked when it is cleared.
    ''' </summary>
    Private Sub chkAutoAdjustTimeline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoAdjustTimeline.CheckedChanged
        grbMiddleTier.Enabled = Not chkAutoAdjustTimeline.Checked
        grbTopTier.Enabled = Not chkAutoAdjustTimeline.Checked
    End Sub

#End Region

#Region " Timescale "

    ''' <summary>
    ''' Calls LoadListBoxOrder on every state change of a radio button wired to it. A switch clears
    ''' one button and sets another, so with both wired the reload can run twice.
    ''' </summary>
    Private Sub UiRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadListBoxOrder()
    End Sub

    Private Sub lbOrder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Index 0 disables Up and the last index disables Down. With no selection (-1) Up is off
        ' but Down stays on, which is why the Down handler checks for -1 itself.
        uiBtnColumnsMoveUp.Enabled = lbOrder.SelectedIndex > 0
        uiBtnColumnsMoveDown.Enabled = lbOrder.SelectedIndex < lbOrder.Items.Count - 1
    End Sub

    Private Sub lbOrder_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only resources mode reacts to a double click; in other modes nothing happens.
        If UiRadioResources.Checked = True Then

            'on resource list view display resource properites on double click
            Dim oForm As New frmResourceSetBuilder(HostApplication, HostFramework, PreferencesCVP.PreferenceFolderShared, False)

            ' Replace drops any .res in the value, so "Crew.res" and "Crew" both show as "Crew".
            ' The load below appends .res to the raw value.
            oForm.txtSetName.Text = lbOrder.SelectedItem.value.ToString.Replace(".res", "")

            Dim oInstalledResources As New Gallanex.Common.GridEx.Rules
            ' The New instance is replaced at once by the loaded rules. The path is the shared
            ' folder, then the item value, then .res.
            oInstalledResources = LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.PreferenceFolderShared + lbOrder.SelectedItem.value + ".res")

            Dim oView As New DataView
            ' First pass: each host resource that has no enabled rule in the set goes to the
            ' available list, in host order. A resource whose only rules are disabled still counts
            ' as available.
            For Each oResource As ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources
                Dim oAdd As Boolean = False

                oView.Table = oInstalledResources.Tables("Rules")
                oView.Sort = "SortID"

                For Each orow As DataRowView In oView
                    ' And evaluates both comparisons for every row. A match only needs one enabled
                    ' row whose key equals the resource name.
                    If orow.Row("isEnabled") = True And orow.Row("key") = oResource.Name Then
                        oAdd = True
                        Exit For
                    End If
                Next

                If oAdd = False Then
                    oForm.lbAvail.Items.Add(New ObjectNamed(oResource, oResource.Name))
                End If

            Next

            ' The second pass walks rows in SortID order, so the selected list follows the saved
            ' order of the set rather than the host order.
            oView.Table = oInstalledResources.Tables("Rules")
            oView.Sort = "SortID"

            'add selected delimited items
            For Each orow As DataRowView In oView
                ' Disabled rows are skipped. An enabled key with no matching host resource adds
                ' nothing, and a key repeated in several enabled rows is added once per row.
                If orow.Row("isEnabled") = True Then
                    For Each oResource As ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources
                        If orow.Row("key") = oResource.Name Then
                            oForm.lbSelected.Items.Add(New ObjectNamed(oResource, oResource.Name))
                            Exit For
                        End If
                    Next
                End If
            Next

            ' The display and value members point the ObjectNamed items at DisplayName and Value
            ' for both lists.
            oForm.lbAvail.DisplayMember = "DisplayName"
            oForm.lbAvail.ValueMember = "Value"
            oForm.lbSelected.DisplayMember = "DisplayName"
            oForm.lbSelected.ValueMember = "Value"

            ' The dialog result is not checked; after the dialog closes the sets are reloaded from
            ' XML in every case.
            oForm.ShowDialog()
            oForm.Dispose()

            ' The sets data set is refreshed before LoadListBoxOrder so the list is rebuilt from
            ' the reloaded file.
            odsResouces = LoadCalendarResourcesSetsFromXML(PreferencesCVP.xmlFileNameCalendarResourcesSets, PreferencesCVP.PreferenceFolderShared)

            LoadListBoxOrder()

        End If
    End Sub

    ''' <summary>
    ''' Moves the selected entry up one place by removing it and inserting it again. Any error from
    ''' the list is logged and the move does not happen.
    ''' </summary>
    Private Sub uiBtnColumnsMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnColumnsMoveUp.Click
        Try
            Dim oColumn As ObjectNamed
            Dim iTarget As Integer
            Dim iIndex As Integer

            oColumn = lbOrder.SelectedItem

            iTarget = lbOrder.SelectedIndex
            ' Index 0 cannot move up, and -1 means no selection; both exit. Example: an item at
            ' index 3 moves to index 2.
            If iTarget <= 0 Then Exit Sub

            iIndex = iTarget - 1

            ' Inserting at iTarget - 1 is valid after the removal because removing an item does
            ' not shift the indexes before it.
            lbOrder.Items.Remove(oColumn)
            lbOrder.Items.Insert(iIndex, oColumn)

            ' Reselecting the moved item keeps it highlighted, so repeated clicks keep moving the
            ' same entry.
            lbOrder.SelectedIndex = iIndex

        Catch ex As Exception
            LogError.Write(ex, "uiBtnColumnsMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnColumnsMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnColumnsMoveDown.Click
        Try
            Dim oColumn As ObjectNamed
            Dim iTarget As Integer
            Dim iIndex As Integer

            oColumn = lbOrder.SelectedItem

            iTarget = lbOrder.SelectedIndex
            ' Stops on the last row and on no selection (-1). Example: with 5 items, index 4 cannot move down.
            If iTarget < 0 OrElse iTarget >= lbOrder.Items.Count - 1 Then Exit Sub

            ' Example: with 5 items, index 2 moves to 3. After the removal 4 items remain, and
            ' inserting at 3 places the item just before the one that was at index 4.
            iIndex = iTarget + 1
            lbOrder.Items.Remove(oColumn)
            lbOrder.Items.Insert(iIndex, oColumn)

            lbOrder.SelectedIndex = iIndex

        Catch ex As Exception
            LogError.Write(ex, "uiBtnColumnsMoveDown_Click")
        End Try
    End Sub

    Private Sub UiBtnFormatTimeLineView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnFormatTimeLineView.Click
        Dim [oF] As New Gallanex.Common.Views.TimeLineSettingsForm
    End Sub

    ''' <summary>
    ''' Maps the tier count to the groups that can be edited. TopMiddleBottom enables top and
    ''' middle, MiddleBottom enables only middle, and BottomOnly enables neither. Any other value
    ''' leaves both groups as they are.
    ''' </summary>
    Private Sub cboTimescaleTiers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTimescaleTiers.SelectedIndexChanged
        Select Case cboTimescaleTiers.SelectedItem

            ' The auto adjust handler writes the same Enabled flags, so whichever event fires last
            ' decides the state.
            Case Janus.Windows.TimeLine.TimescaleTiers.TopMiddleBottom
                grbTopTier.Enabled = True
                grbMiddleTier.Enabled = True

            Case Janus.Windows.TimeLine.TimescaleTiers.BottomOnly
                grbTopTier.Enabled = False
                grbMiddleTier.Enabled = False

            Case Janus.Windows.TimeLine.TimescaleTiers.MiddleBottom
                grbTopTier.Enabled = False
                grbMiddleTier.Enabled = True

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds one tier's format choices from its interval. Each item pairs a sample label with a
    ''' .NET date format string, and index 0 is always "Default" with an empty format.
    ''' </summary>
    Private Sub FillCustomFormatCombo(ByVal comboBox As ComboBox, ByVal interval As Janus.Windows.TimeLine.TimeLineInterval)
        comboBox.Items.Clear()
        comboBox.DisplayMember = "Text"
        comboBox.ValueMember = "Value"

        comboBox.Items.Add(New TimeLineComboItem("Default", ""))
        ' An interval with no Case here leaves only the Default entry.
        Select Case interval
            Case Janus.Windows.TimeLine.TimeLineInterval.Day
                comboBox.Items.Add(New TimeLineComboItem("S, M...", "W"))
                comboBox.Items.Add(New TimeLineComboItem("S 18, M 19...", "W dd"))
                comboBox.Items.Add(New TimeLineComboItem("18, 19...", "dd"))
                comboBox.Items.Add(New TimeLineComboItem("Sun, Mon...", "ddd"))
                comboBox.Items.Add(New TimeLineComboItem("Sunday, Monday...", "dddd"))
                comboBox.Items.Add(New TimeLineComboItem("Jan 18, Jan 19...", "MMM dd"))
                comboBox.Items.Add(New TimeLineComboItem("Sunday, January 18, 2004...", "D"))

            Case Janus.Windows.TimeLine.TimeLineInterval.Hour
                comboBox.Items.Add(New TimeLineComboItem("01, 02...", "HH"))
                ' Quoted text is a literal in .NET format strings, so "'Hour' H" renders as "Hour
                ' 1".
                comboBox.Items.Add(New TimeLineComboItem("Hour 1, Hour 2...", "'Hour' H"))
                comboBox.Items.Add(New TimeLineComboItem("1 AM, 2 AM...", "h tt"))
                comboBox.Items.Add(New TimeLineComboItem("1:00 AM, 2:00 AM...", "hh:mm tt"))
                comboBox.Items.Add(New TimeLineComboItem("1/18 1 AM, 1/19 2 AM", "M/dd h tt"))

            Case Janus.Windows.TimeLine.TimeLineInterval.Minute
                comboBox.Items.Add(New TimeLineComboItem("01, 02...", "mm"))
                comboBox.Items.Add(New TimeLineComboItem("Minute 01, Minute 02...", "'Minute' mm"))
                comboBox.Items.Add(New TimeLineComboItem("01:01 AM, 01:02 AM...", "hh:mm tt"))
                comboBox.Items.Add(New TimeLineComboItem("1/18 01:01 AM, 1/18 01:02 AM...", "M/dd hh:mm tt"))

            Case Janus.Windows.TimeLine.TimeLineInterval.Month
                ' yyy prints at least three digits, so a four-digit year appears in full, e.g.
                ' 2004.
                comboBox.Items.Add(New TimeLineComboItem("January 2004, February 2004...", "MMMM yyy"))
                comboBox.Items.Add(New TimeLineComboItem("January 04, February 04...", "MMMM yy"))
                comboBox.Items.Add(New TimeLineComboItem("January, February...", "MMMM"))
                comboBox.Items.Add(New TimeLineComboItem("Jan, Feb...", "MMM"))

            Case Janus.Windows.TimeLine.TimeLineInterval.Second
                comboBox.Items.Add(New TimeLineComboItem("01, 02...", "ss"))
                comboBox.Items.Add(New TimeLineComboItem("Second 01, Second 02...", "'Second' ss"))
                comboBox.Items.Add(New TimeLineComboItem("01:01:01 AM, 01:01:02 AM...", "hh:mm:ss tt"))
                comboBox.Items.Add(New TimeLineComboItem("1/18 01:01:01 AM, 1/18 01:01:02 AM...", "M/dd hh:mm:ss tt"))

            Case Janus.Windows.TimeLine.TimeLineInterval.Week
                comboBox.Items.Add(New TimeLineComboItem("Jan 18 04, Jan 25 04...", "MMM dd, yy"))
                comboBox.Items.Add(New TimeLineComboItem("January 18 04, January 25 04...", "MMMM dd, yy"))
                comboBox.Items.Add(New TimeLineComboItem("January 18, January 25...", "MMMM dd"))
                comboBox.Items.Add(New TimeLineComboItem("Sunday 18, Sunday 25...", "dddd dd"))
                comboBox.Items.Add(New TimeLineComboItem("Sun 18, Sun 25", "ddd dd"))
                comboBox.Items.Add(New TimeLineComboItem("01/18, 01/25...", "MM/dd"))

            Case Janus.Windows.TimeLine.TimeLineInterval.Year
                comboBox.Items.Add(New TimeLineComboItem("2004, 2005...", "yyy"))
                comboBox.Items.Add(New TimeLineComboItem("04, 05...", "yy"))
                comboBox.Items.Add(New TimeLineComboItem("Year 2004, Year 2005...", "'Year' yyy"))
                comboBox.Items.Add(New TimeLineComboItem("Year 04, Year 05...", "'Year' yy"))
        End Select

        ' Selecting index 0 resets the tier to Default whenever its interval changes. A saved
        ' format therefore has to be applied afterwards with SelectCustomFormatItem.
        comboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Restores a saved format by exact comparison with each item's Value. An empty format matches
    ''' Default itself, and an unknown one falls back to index 0. Each item is cast to
    ''' TimeLineComboItem as the loop runs.
    ''' </summary>
    Private Sub SelectCustomFormatItem(ByVal combo As ComboBox, ByVal customFormat As String)
        Dim item As TimeLineComboItem
        For Each item In combo.Items
            If item.Value = customFormat Then
                combo.SelectedItem = item
                Exit Sub
            End If
        Next
        combo.SelectedIndex = 0
    End Sub

    Private Sub cboTopTierInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTopTierInterval.SelectedIndexChanged
        ' CInt turns the selected item into the interval enum, so the interval combos must hold
        ' interval values.
        FillCustomFormatCombo(Me.cboTopTierFormat, CInt(cboTopTierInterval.SelectedItem))
    End Sub

    Private Sub cboMiddleTierInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMiddleTierInterval.SelectedIndexChanged
        FillCustomFormatCombo(Me.cboMiddleTierFormat, CInt(cboMiddleTierInterval.SelectedItem))
    End Sub

    Private Sub cboBottomTierInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBottomTierInterval.SelectedIndexChanged
        FillCustomFormatCombo(Me.cboBottomTierFormat, CInt(cboBottomTierInterval.SelectedItem))
    End Sub

#End Region

#Region " Projects "

    ''' <summary>
    ''' Lets the user pick an entity template. PreferencesToolkit is then rebuilt from the personal
    ''' folder and the workgroup path before the entity definer opens with that template.
    ''' </summary>
    Private Sub uiBtnCreateProjectTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim oFrm As New frmEntityTemplates()
            If oFrm.ShowDialog(HostApplication) = DialogResult.OK Then

                PreferencesToolkit = New Preferences_Impact((System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"), HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
                PreferencesToolkit.CurrentDatabaseName = HostFramework.CurrentDatabase

                Classes.CustomSubEntity.OpenDefineEntityGallanex(HostApplication, HostFramework, Nothing, oFrm.TemplateName, oFrm.TemplateLocation, PreferencesToolkit)

                ' oDSSubEntities is refreshed so that later handlers see the table just defined.
                oDSSubEntities = PreferencesToolkit.GetSubEntitiesDataSet(HostFramework)

            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCreateProjectTable_Click")
        End Try
    End Sub

    Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
        Try
            'ensure required project tables are installed
            Dim lOK As Boolean

            ' Checks that the extended project tables are installed. The preference values below
            ' are written only when the check returns True.
            lOK = CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, PreferencesToolkit, PreferencesToolkit.LoadModulesDataSet(HostFramework), True, True)

            If lOK Then

                PreferencesCVP.SetValue("Project.Switch", "TRUE")
                ' The keys are prefixed by database, e.g. database "Sales" gives
                ' "Sales.Project.CustomTable" = PROJECTS.
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".Project.CustomTable", "PROJECTS")
                PreferencesCVP.SetValue(HostFramework.CurrentDatabase + ".Project.ProjectName.Field", "Project Name")


                ' The sub-entity set is refreshed before LoadPreferences so the reload sees the
                ' new table.
                oDSSubEntities = PreferencesToolkit.GetSubEntitiesDataSet(HostFramework)

                LoadPreferences()

            End If

        Catch ex As Exception
            LogError.Write(ex, "btnAddTable_Click")
        End Try
    End Sub

    Private Sub uiBtnDesignDataEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDesignDataEntry.Click
        'maintain grid position

        Dim iBeforeOpen As Integer
        Dim iAfterDelete As Integer
        ' The current activity grid row is read before the designer opens and restored afterwards.
        ' A failure while restoring it is ignored.
        iBeforeOpen = DirectCast(GridEXActivityTypesEdit, Janus.Windows.GridEX.GridEX).Row
        OpenDesigner()

        Try
            iAfterDelete = iBeforeOpen

            With DirectCast(GridEXActivityTypesEdit, Janus.Windows.GridEX.GridEX)

                .Row = iAfterDelete
                .EnsureVisible(iAfterDelete)

            End With
        Catch ex As Exception
            'ignore
        End Try

    End Sub

    ''' <summary>
    ''' Opens the form designer for the activity type in the current grid row. The layout file name
    ''' comes from the row key, and InstallTemplates decides which designer flags are used.
    ''' </summary>
    Private Sub OpenDesigner()

        Try
            Dim sTemplateName As String
            Dim sFileName As String

            Dim sCustomEntityName As String
            Dim oPrefs As Preferences_View
            Dim sPreferenceFolderUser As String
            Dim sPreferenceFolderShared As String
            Dim oDES As Gallanex.UI.Designer.DesignerShell

            sCustomEntityName = ACTData.GALLANEX_EXTENDED_ACTIVITY

            sPreferenceFolderUser = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
            sPreferenceFolderShared = HostFramework.SupplementalFileManager.Workgroup.Path.ToString

            oPrefs = New Preferences_View(sPreferenceFolderUser, sPreferenceFolderShared, HostFramework.CurrentDatabase, sCustomEntityName, True, String.Empty)

            sTemplateName = String.Empty

            ' The row's data must be a myGridEXFormatCondition. Any other type, or no row, throws,
            ' and the outer Catch logs it.
            sTemplateName = DirectCast(GridEXActivityTypesEdit.GetRow.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition).Key.ToString.Replace(" ", "_")
            ' The trailing dot joins the key to the "dly" extension added below.
            sTemplateName += "."

            sFileName = String.Empty

            ' Example: key "Phone Call" gives shared folder & GALLANEX_EXTENDED_ACTIVITY &
            ' ".Phone_Call.dly".
            sFileName = oPrefs.PreferenceFolderShared & ACTData.GALLANEX_EXTENDED_ACTIVITY & "." & sTemplateName & "dly"

            ' When InstallTemplates returns an empty string the designer opens with both trailing
            ' flags True; otherwise both are False.
            If InstallTemplates(sFileName, sTemplateName) = String.Empty Then
                oDES = New Gallanex.UI.Designer.DesignerShell(sFileName, Me.FindForm, sCustomEntityName, HostFramework, Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sCustomEntityName), True, True)
            Else
                oDES = New Gallanex.UI.Designer.DesignerShell(sFileName, Me.FindForm, sCustomEntityName, HostFramework, Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sCustomEntityName), False, False)
            End If

            Try

                oDES.ShowDialog(HostApplication)

            Catch ex As System.IO.FileLoadException

                ' The message's first 31 characters are compared with the load-failure prefix.
                ' Other FileLoadExceptions are only logged.
                If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then

                    ' The source path uses the framework folder for the runtime version of the
                    ' exception type's assembly. The target is the Plugins folder under the
                    ' startup path.
                    Dim strSourceFileToCopy As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType().Assembly.ImageRuntimeVersion & "\" & ex.FileName & ".dll" 'Source file path to copy.
                    Dim strDestinationFilePath As String = Application.StartupPath & "\Plugins\" & ex.FileName & ".dll" 'Destination path in the plugin folder.

                    ' A copy is offered only when the source exists, the target does not yet
                    ' exist, and the user answers Yes. The success message appears only if the
                    ' target is found afterwards.
                    If System.IO.File.Exists(strSourceFileToCopy) Then
                        If System.IO.File.Exists(strDestinationFilePath) = False Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & ChrW(13) & "Microsoft framework files access was denied." & ChrW(13) & ChrW(13) & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                                System.IO.File.Copy(strSourceFileToCopy, strDestinationFilePath)

                                If System.IO.File.Exists(strDestinationFilePath) = True Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & ChrW(13) & ChrW(13) & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                            End If
                        End If
                    End If
                Else
                    LogError.Write(ex, ex.Message)
                End If

            Catch ex As Exception
                LogError.Write(ex, "ToolKitDesigner")
            Finally
                ' Finally disposes the designer whether it was shown, failed to load or raised
                ' another error.
                oDES.Dispose()
            End Try

        Catch ex As Exception
            LogError.Write(ex, "ToolKitDesigner")
        End Try
    End Sub

    Private Sub uiBtnManageActivities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnManageActivities.Click
        Try
            ' Hands activity type management to the host, then reloads preferences so the grids
            ' pick up the changes.
            Me.HostApplication.UIActivityManager.ManageActivityTypes("")

            LoadPreferences()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnManageActivities_Click")
        End Try
    End Sub

    Private Sub uiBtnTableStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTableStructure.Click
        OpenEditTable()
        ' OpenEditTable already calls LoadPreferences, so this reload runs a second time.
        LoadPreferences()
    End Sub

    Private Sub uiBtnDataEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDataEntry.Click
        OpenEditForm()
        ' OpenEditForm reloads preferences at its end, so this call repeats the reload.
        LoadPreferences()
    End Sub

    Private Sub uiBtnInterfaceOptons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnInterfaceOptons.Click
        OpenEditInterface()
    End Sub

    ''' <summary>
    ''' Opens interface options for the custom table chosen in the combo, using each CustomViews row
    ''' whose Name matches it regardless of case. The whole sub-entity set is saved only when that
    ''' dialog returns Yes.
    ''' </summary>
    Private Sub OpenEditInterface()

        Try

            Dim sName As String
            Dim oDescriptor As CustomEntityDescriptor

            sName = DirectCast(Me.cboProjectCustomTable.SelectedItem, CustomEntityDescriptor).Name

            oDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sName)

            Dim oRow As DataRow

            ' An empty data set exits here. A data set that has tables but no CustomViews table
            ' makes the loop throw, and the error is logged.
            If oDSSubEntities.Tables.Count = 0 Then Exit Sub

            For Each oRow In oDSSubEntities.Tables("CustomViews").Rows
                If oRow.Item("Name").ToString.ToUpper = sName.ToUpper Then

                    Dim oObjectDefineDataEntry As New frmEntityDefineInterfaceOptions(HostFramework, oDescriptor, oRow, PreferencesToolkit)

                    If oObjectDefineDataEntry.ShowDialog = Windows.Forms.DialogResult.Yes Then
                        PreferencesToolkit.SaveSubEntitiesDataSet(oDSSubEntities)
                    End If
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "OpenEditInterface")
        End Try

    End Sub


    ''' <summary>
    ''' Opens the entity definer for the selected table by name, with no template. A selection that
    ''' is not a CustomEntityDescriptor fails the cast and is logged.
    ''' </summary>
    Private Sub OpenEditTable()

        Try

            Dim sName As String
            sName = DirectCast(Me.cboProjectCustomTable.SelectedItem, CustomEntityDescriptor).Name

            Classes.CustomSubEntity.OpenDefineEntityGallanex(HostApplication, HostFramework, sName, Nothing, Nothing, Nothing)

            LoadPreferences()

        Catch ex As Exception
            LogError.Write(ex, "EditTable")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the data entry designer for the selected custom table from its .dly file in the shared
    ''' folder. If that file does not exist, no designer opens.
    ''' </summary>
    Private Sub OpenEditForm()

        Try
            Dim sNameShort As String

            Dim oPrefs As Preferences_View

            Dim sFileName As String
            Dim sBitmapName As String
            Dim sPreferenceFolderUser As String
            Dim sPreferenceFolderShared As String

            sNameShort = DirectCast(Me.cboProjectCustomTable.SelectedItem, CustomEntityDescriptor).Name

            sPreferenceFolderUser = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
            sPreferenceFolderShared = HostFramework.SupplementalFileManager.Workgroup.Path.ToString

            oPrefs = New Preferences_View(sPreferenceFolderUser, sPreferenceFolderShared, HostFramework.CurrentDatabase, sNameShort, True, String.Empty)

            ' Example: table PROJECTS gives the shared folder followed by PROJECTS.dly, with
            ' PROJECTS.bmp beside it.
            sFileName = oPrefs.PreferenceFolderShared + sNameShort + ".dly"
            sBitmapName = oPrefs.PreferenceFolderShared + sNameShort + ".bmp"

            If System.IO.File.Exists(sFileName) = False Then
                Dim sName As String
                Dim oDescriptor As CustomEntityDescriptor
                Dim oManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

                sName = CStr(GridEXActivityTypesProjects.GetRow.DataRow.Item("Name"))

                oDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sName)
                If Not (oDescriptor Is Nothing) Then
                    oManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oDescriptor)
                End If

            End If

            If System.IO.File.Exists(sFileName) Then
                Dim oDESDefine As New Gallanex.UI.Designer.DesignerShell(sFileName, Nothing, sNameShort, HostFramework, Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sNameShort), False, False)
                oDESDefine.ShowDialog(HostApplication)
                oDESDefine.Dispose()
            End If

        Catch ex As Exception
            LogError.Write(ex, "EditForm")
        End Try

        ' This code runs after the Try even when it failed: the project grid row is saved,
        ' preferences are reloaded, and the row is put back.
        Dim iAfterUpdate As Integer
        iAfterUpdate = GridEXActivityTypesProjects.Row
        LoadPreferences()
        GridEXActivityTypesProjects.Row = iAfterUpdate

    End Sub

#End Region

End Class
