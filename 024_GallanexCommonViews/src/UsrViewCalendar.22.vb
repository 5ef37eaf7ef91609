' Context-menu and toolbar handlers for the calendar user control. They switch which resources or
' team users are enabled, open the host's management dialogs, rebind selector panels, set the
' column-split preference, and attach contacts or companies to a selected appointment. Most
' handlers first change saved state and then call RefreshCalendar so the schedule redraws from it.
' That state is either rule rows in odsResouces or odsAvailUsers, written to XML, or a value in
' PreferencesCVP. Resource and user selection rely on each dataset's "Rules" table, where every
' row has a Key and a string isEnabled flag of "TRUE" or "FALSE".
#Region " Imports "

Imports System.IO
Imports System.ComponentModel

Imports Gallanex
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.PanelFunctions
Imports Gallanex.Common.Data
Imports Gallanex.Common.WebService
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.CalendarCombo
Imports Act.Framework
Imports Act.Framework.Relationships
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.UI
Imports Act.UI.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Roles
Imports Act.Framework.Users

#End Region

Partial Public Class UsrViewCalendar
  Inherits System.Windows.Forms.UserControl

#Region " Designer Variables "

#End Region

#Region " Class Variables "

#End Region

#Region " Context Menu Handlers "

#Region " Selector - TOP Level Nodes "

  ''' <summary>
  ''' Loads the selected tag resources for display in the calendar.
  ''' </summary>
  ''' <param name="sender">Standard Sender Instance</param>
  ''' <param name="e">Standard EventsArgs Instance with ToolBar Command Information</param>
  ''' <remarks></remarks>
  Private Sub BaseResourcesCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)

    Try

      ' The command's Tag is read late-bound and names the saved resource set to load; without a
      ' tag the handler changes nothing.
      If Not sender.tag = Nothing Then

        ' Set all resoures to isEnabled = false
        For Each drRow As DataRow In odsResouces.Tables("Rules").Rows

          ' Clearing every flag first makes the loaded set replace the current selection rather
          ' than add to it.
          drRow.Item("isEnabled") = "FALSE"

        Next

        Dim oResources As Rules = New Rules


        ' Loads a saved rule set for the tag from XML; only its rows flagged "TRUE" are used
        ' below.
        oResources = Classes.Activities.LoadCalendarResourcesFromXML(Me.HostFramework, sender.tag.ToString)

        For Each drRAll As DataRow In oResources.Tables("Rules").Rows
          ' Change all from user to isEnabled true
          If drRAll.Item("isEnabled") = "TRUE" Then

            ' Keys are compared as strings, and a loaded key with no matching row here is ignored.
            ' For example, if the loaded set enables A and C and the table holds A, B, C and D,
            ' then afterwards A and C are "TRUE" and B and D are "FALSE".
            For Each drRFrom As Object In odsResouces.Tables("Rules").Rows

              If drRAll("Key").ToString = drRFrom.Item("Key").ToString Then

                drRFrom.Item("isEnabled") = "TRUE"
              End If


            Next

          End If

        Next


        ' Writing the table with its schema to the preference file keeps the new selection. The
        ' selectors are then rebound before the calendar redraws.
        odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)

        BindSelectorsAll()
        RefreshCalendar()


      End If


    Catch ex As Exception
      LogError.Write(ex, "BaseTeamsCommand_Click")
    End Try

  End Sub
  ''' <summary>
  ''' Manage Calendar within Activity Investigate
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub ActivityManager(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
    Try
      ContextMenuFilterPanels.Close()
      ' The tag and each case label are both upper-cased, so the match ignores case; for example,
      ' "gridex_types" selects the Types case. A tag that matches no case does nothing beyond
      ' closing the filter panel menu.
      Select Case e.Command.Tag.ToString.ToUpper
        Case "GridEX_ColorRules".ToUpper
          OpenColorRules(0, 0)
        Case "Gridex_CalendarEvents".ToUpper

        Case "GridEX_Resources".ToUpper
          'open resources

          HostApplication.UIActivityManager.ManageResources("")
          ' The calendar is refreshed once the host's resource manager call returns, so edits made
          ' there show up.
          RefreshCalendar()

        Case "GridEX_Types".ToUpper
          ' open Investigate Types
          HostApplication.UIActivityManager.ManageActivityTypes("")
          RefreshCalendar()
        Case "GridEX_Priorities".ToUpper

          ' Priorities and workgroup users are managed through host command URIs rather than the
          ' activity manager object.
          HostApplication.ExecuteCommand("act-ui://com.act/application/menu/schedule/manage/custompriorities")
          RefreshCalendar()


        Case "GridEX_AvailUsers".ToUpper

          HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/workgroup/manageusers")
          RefreshCalendar()


        Case "GridEX_Options".ToUpper
          OpenAbout("")

        Case "GridEX_Filters".ToUpper
          OpenFilter()
      End Select
    Catch ex As Exception
      LogError.Write(ex, "UsrViewCalendar:mnuSelectorRefresh_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Used to Refresh the Panels accordingly, now that new data has been added
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub RefreshFromPopUpMenu(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
    Try
      ' After data has changed, each case rebinds only the affected selector and then refreshes
      ' the calendar; the color rules and filters cases only refresh.
      Select Case e.Command.Tag.ToString.ToUpper
        Case "GridEX_ColorRules".ToUpper
          RefreshCalendar()
        Case "Gridex_CalendarEvents".ToUpper
          BindEventsCalendar()
          RefreshCalendar()
        Case "GridEX_Resources".ToUpper
          BindResourcesCalendar()
          RefreshCalendar()
        Case "GridEX_Types".ToUpper
          BindTypes()
          RefreshCalendar()
        Case "GridEX_Priorities".ToUpper
          BindPriorities()
          RefreshCalendar()
        Case "GridEX_AvailUsers".ToUpper
          ' Delete existing xml so it creates from the database
          IO.File.Delete(PreferencesCVP.xmlFileNameCalendarAvailUsers)

          ' Deleting the file removes the enabled flags that BaseTeamsCommand writes, so saved
          ' user choices do not survive this rebind.
          BindAvailUsersCalendar()
          RefreshCalendar()
        Case "GridEX_Options".ToUpper
          BindOptionsCalendar()
          RefreshCalendar()
        Case "GridEX_Filters".ToUpper
          RefreshCalendar()

      End Select
    Catch ex As Exception
      LogError.Write(ex, "UsrViewCalendar:mnuSelectorRefresh_Click")
    End Try
  End Sub


  ''' <summary>
  ''' Does what it says on the tin
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub MakeSingleColumn(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
    Try
      ' "FALSE" marks the single-column layout; MakeUniqColumns stores a field name in the same
      ' preference instead.
      Me.PreferencesCVP.SetValue("Calendar.MultipleColumns", "FALSE")
      Me.RefreshCalendar()

    Catch eException As Exception
      LogError.Write(eException, "UsrViewCalendar:mnuMakeSingleColumn_click")
    End Try
  End Sub

  ''' <summary>
  ''' The menu tag chooses the field the calendar is split by: RESOURCE, TYPE, PRIORITYNAME or USER.
  ''' Any other tag leaves the preference unchanged and does not refresh.
  ''' </summary>
  Private Sub MakeUniqColumns(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
    Try
      Select Case e.Command.Tag.ToString.ToUpper
        Case "GridEX_Resources".ToUpper
          Me.PreferencesCVP.SetValue("Calendar.MultipleColumns", "RESOURCE")
          Me.RefreshCalendar()
        Case "GridEX_Types".ToUpper
          Me.PreferencesCVP.SetValue("Calendar.MultipleColumns", "TYPE")
          Me.RefreshCalendar()
        Case "GridEX_Priorities".ToUpper
          Me.PreferencesCVP.SetValue("Calendar.MultipleColumns", "PRIORITYNAME")
          Me.RefreshCalendar()
        Case "GridEX_AvailUsers".ToUpper
          Me.PreferencesCVP.SetValue("Calendar.MultipleColumns", "USER")
          Me.RefreshCalendar()
      End Select
    Catch eException As Exception
      LogError.Write(eException, "UsrViewCalendar:mnuMakeUniqColumns_click")
    End Try
  End Sub

#End Region

#Region " Companies "

#Region " Filters"

  ''' <summary>
  ''' Loads the selected team users for display in the calendar.
  ''' </summary>
  ''' <param name="sender">Standard Sender Instance</param>
  ''' <param name="e">Standard EventsArgs Instance with ToolBar Command Information</param>
  ''' <remarks></remarks>
  Private Sub BaseTeamsCommand(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
    Try
      ' When the license tier equals the enum's zero value, this handler does nothing.
      If Not Me.HostFramework.LicenseManager.ProductTier = CType(0, Act.Shared.Licensing.ProductTier) Then

        If Not sender.tag = Nothing Then

          ' Set all users to isEnabled = false
          For Each drRow As DataRow In odsAvailUsers.Tables("Rules").Rows

            drRow.Item("isEnabled") = "FALSE"

          Next

          ' The tag must convert to a Guid identifying the team; a tag that cannot convert raises
          ' an exception, which the Catch logs.
          Dim users() As User = Me.HostFramework.Teams.GetTeam(CType(sender.tag, Guid)).Roster

          Dim ctr2 As Integer = 0
          ' Each roster user enables the row whose Key equals the user ID string. Users without a
          ' row are skipped. For example, with 3 roster users and 5 rows, at most 3 rows end up
          ' "TRUE" and the rest stay "FALSE".
          While ctr2 < users.Length
            Dim usr As User = users(ctr2)
            ' Change all from team to isEnabled true
            For Each drRFromUsers As DataRow In odsAvailUsers.Tables("Rules").Rows
              If drRFromUsers("Key").ToString = usr.ID.ToString Then
                drRFromUsers.Item("isEnabled") = "TRUE"
              End If
            Next
            ctr2 += 1
          End While

          ' The flags are saved with their schema. Unlike the resource handler, selectors are not
          ' rebound here; only the calendar is refreshed.
          odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)

          Me.RefreshCalendar()

        End If

      End If

    Catch ex As Exception
      LogError.Write(ex, "BaseTeamsCommand_Click")
    End Try
  End Sub

#End Region

#End Region

#Region " Contextmenu Toolbars "

  Private Sub ToggleToolbar()

    ' Each call flips the toolbar between shown and hidden.
    TopRebar1.Visible = Not TopRebar1.Visible

  End Sub

  Private Sub TogglePanels()


  End Sub
  ''' <summary>
  ''' Resets the panels to the factory default layout, if one exists.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub ResetPanelsToDefault()

    ' With no factory layout file, nothing happens and no message is shown.
    If IO.File.Exists(PreferencesCVP.xmlFileNamePanelLayoutFactory) Then
      GridEx.PanelFunctions.PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayoutFactory, Me.UiPanelManager1)
      ' Pending window messages are handled so the reloaded panels can repaint before the modal
      ' message box blocks.
      Application.DoEvents()
      MessageBox.Show("The panels have been reset to the default positions.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End If

  End Sub

#End Region

#End Region

#Region " Calendar Drop Down Activity Operations "

  Private Sub AttachToContacts()
    Try

      ' Check to see if only one appointment is selected.
      If Not Schedule1.SelectedAppointments.Count = 1 Then
        MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      Dim Preferences_Impact As Preferences_Impact = Nothing

      ' The preferences object supplies the display text for the contact entity, used in the
      ' dialog title, the combo items and the messages.
      Preferences_Impact = New Preferences_Impact((Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\") & "\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

      Dim selectedContacts As ContactList = Nothing

      Dim colLastName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
      Dim colFristName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

      ' The picker lists contacts sorted by last name, then by first name.
      Dim sort1 As Act.Shared.Collections.SortCriteria() = {New Act.Shared.Collections.SortCriteria(colLastName, ListSortDirection.Ascending), _
                                                            New Act.Shared.Collections.SortCriteria(colFristName, ListSortDirection.Ascending)}

      ' Using disposes the dialog and the combo added to it, even when the method exits early.
      Using SelectContactDialog As New ContactPickerDialog(Me.HostApplication, Me.HostFramework.Contacts.GetContacts(sort1), selectedContacts)

          ' Set up the dialog.
          SelectContactDialog.SelectedContactRequired = True
          SelectContactDialog.Text = "Select " & Preferences_Impact.GetValue("ACT.Entity.Contact.Text")

          ' Add a ComboBox item to the form to select whether replace or append is wanted.
          Dim combo As New ComboBox
          combo.DropDownStyle = ComboBoxStyle.DropDownList
          combo.Items.Add("Replace " & Preferences_Impact.GetValue("ACT.Entity.Contact.Text") & " in selected rows")
          combo.Items.Add("Append " & Preferences_Impact.GetValue("ACT.Entity.Contact.Text") & " to selected rows")
          SelectContactDialog.Controls.Add(combo)
          ' The combo is placed at a fixed spot on the dialog. Index 0 means replace and index 1
          ' means append; replace is the default.
          combo.Location = New Point(341, 92)
          combo.Size = New Size(271, 21)
          combo.SelectedIndex = 0

          ' Show the dialog and get the selected contact(s).
          If SelectContactDialog.ShowDialog = DialogResult.OK Then

            ' This check runs before the wait cursor is set, so exiting here leaves the cursor
            ' unchanged.
            If SelectContactDialog.SelectedContacts.Count = 0 Then
              MessageBox.Show("You must select at least one " & Preferences_Impact.GetValue("ACT.Entity.Contact.Text") & ".", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
              Exit Sub
            End If

            ' The current cursor is saved so it can be restored after the activity is saved.
            Dim cursor1 As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            ' Attach the Contacts to the selected appointment.
            If TypeOf Schedule1.SelectedAppointments(0).Tag Is Act.Framework.Activities.Activity Then
              Dim oActivity As Activity = Nothing
              oActivity = Schedule1.SelectedAppointments(0).Tag


              If Not oActivity Is Nothing Then


                If combo.SelectedIndex = 0 Then
                  ' Replace Selected Contacts

                  oActivity.ActivityContacts.Clear()

                  ' For replace, the existing contacts were cleared first, so the activity ends up
                  ' with exactly the picked contacts.
                  For Each tContact As Contact In SelectContactDialog.SelectedContacts

                    oActivity.ActivityContacts.Add(tContact)

                  Next

                Else
                  ' Append Selected Contacts
                  For Each tContact As Contact In SelectContactDialog.SelectedContacts

                    ' For append, the picked contacts are added after those already on the
                    ' activity.
                    oActivity.ActivityContacts.Add(tContact)

                  Next

                End If

                ' Update saves the contact changes to the activity before the calendar is redrawn
                ' from it.
                oActivity.Update()


              End If
            End If

            Cursor.Current = cursor1
            Me.RefreshCalendar()
          End If
      End Using
    Catch ex As Exception
      LogError.Write(ex, "AttachToContacts")
    End Try
  End Sub

  Private Sub AttachToCompanies()
    Try

      ' Check If Only One Appointmnet is selected.
      If Not Schedule1.SelectedAppointments.Count = 1 Then
        MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      Dim Preferences_Impact As Preferences_Impact = Nothing

      Preferences_Impact = New Preferences_Impact((Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\") & "\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

      ' The appointment's current companies are read late-bound from its Tag and preload the
      ' selection dialog.
      Dim selectedCompanies As CompanyList = Schedule1.SelectedAppointments(0).Tag.GetCompanies

      '' Create an instance of the form.
      Using frmcompanySelection As New frmSelectGroupCompany(HostFramework, "Companies")
          '' Set the SelectedCompanies property to the companies of the appointment.
          frmcompanySelection.SelectedCompanies = selectedCompanies
          frmcompanySelection.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies


          ''Add Combo to the Company Selection Dialog so that the user has the option of either replacing the companies selected or appending them to the selected companies
          Dim combo As New ComboBox
          combo.DropDownStyle = ComboBoxStyle.DropDownList
          combo.Items.Add("Replace " & Preferences_Impact.GetValue("ACT.Entity.Company.Text") & " in selected rows")
          combo.Items.Add("Append " & Preferences_Impact.GetValue("ACT.Entity.Company.Text") & " to selected rows")
          frmcompanySelection.Controls.Add(combo)
          ' The combo is placed near the top of the selection form. Index 0 means replace and
          ' index 1 means append; replace is the default.
          combo.Location = New Point(95, 2)
          combo.Size = New Size(271, 21)
          combo.SelectedIndex = 0

          '' Determine if the user clicked OK on the form.
          If frmcompanySelection.ShowDialog() = DialogResult.OK Then

            ' This check runs before the wait cursor is set, so exiting here leaves the cursor
            ' unchanged.
            If frmcompanySelection.SelectedCompanies.Count = 0 Then
              MessageBox.Show("You must select at least one " & Preferences_Impact.GetValue("ACT.Entity.Company.Text") & ".", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
              Exit Sub
            End If

            Dim preCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor


            ' Attach the Companies to the selected appointment.
            If TypeOf Schedule1.SelectedAppointments(0).Tag Is Act.Framework.Activities.Activity Then
              Dim oActivity As Activity = Nothing
              oActivity = Schedule1.SelectedAppointments(0).Tag

              If Not oActivity Is Nothing Then

                If combo.SelectedIndex = 0 Then

                  ' Replace sets the company list to exactly the dialog's selection.
                  oActivity.SetCompanies(frmcompanySelection.SelectedCompanies)
                Else
                  '' Append the selected Companies to the existing collection of companies.
                  Dim addedCompanies As CompanyList
                  Dim addedCompanyCount As Integer = 0
                  ' The ID array holds the existing companies followed by the selected ones. For
                  ' example, 2 existing and 3 selected give a size of 5, with indices 0 and 1 old
                  ' and 2 to 4 new.
                  addedCompanyCount = oActivity.GetCompanies.Count + frmcompanySelection.SelectedCompanies.Count

                  Dim addedCompanyIDs(addedCompanyCount - 1) As System.Guid
                  Dim ctr As Integer = 0
                  For Each oldcompany As Act.Framework.Companies.Company In oActivity.GetCompanies

                    ' ctr keeps counting through both loops, so the new IDs start right after the
                    ' old ones.
                    addedCompanyIDs(ctr) = oldcompany.ID
                    ctr += 1

                  Next

                  For Each newCompany As Act.Framework.Companies.Company In frmcompanySelection.SelectedCompanies

                    addedCompanyIDs(ctr) = newCompany.ID
                    ctr += 1
                  Next

                  ' Populate the Company list using the added company ids.
                  addedCompanies = Me.HostFramework.Companies.GetCompaniesByID(Nothing, addedCompanyIDs)
                  oActivity.SetCompanies(addedCompanies)
                End If
                ' Update saves the company change in both branches before the cursor is restored
                ' and the calendar refreshed.
                oActivity.Update()
              End If
            End If

            Cursor.Current = preCursor
            Me.RefreshCalendar()
          End If
      End Using
    Catch ex As Exception
      LogError.Write(ex, "AttachToCompanies")
    End Try
  End Sub

#End Region

End Class
