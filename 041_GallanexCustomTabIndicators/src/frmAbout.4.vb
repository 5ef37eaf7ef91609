' Handles the editing events of a settings form for tab indicators on contacts, companies, groups
' and opportunities, each shown in a GridEX grid bound to its own DataTable. When a grid's
' selection changes, the row being left is saved, the new row is remembered as the current one,
' and it is loaded into the editors. Toggling a row's Status sets or clears its indicator fields.
' Switching between shared and personal preferences unhooks the events, empties the four tables,
' reloads them from XML files in the chosen folder, and hooks the events back up. Query lists are
' filled from .qry and .cry files in the workgroup's Queries folder and checked against the
' current row's QryFilenames.
Imports System.Data
Imports System.IO
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Act.Framework.Lookups
Imports Act.Framework.Base
Imports Act.UI.Features
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Shared.Search.Lookups

Partial Public NotInheritable Class frmAbout
    Inherits System.Windows.Forms.Form

#Region "declarations"

    'define preferences object

#End Region


#Region "Grid_Selection_Changed_Events"
    ''' <summary>
    ''' Fires when the group grid's selection moves. SaveRowGroup runs before CurrentDataRowGroup is
    ''' reassigned, so pending edits go to the row being left; LoadRowGroup then shows the new one.
    ''' The check skips a negative row number and an unbound grid. sender is read by late binding,
    ''' so Row and GetRow are resolved at run time.
    ''' </summary>
    Private Sub GridEX_TabsGroups_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.row > -1 And Not GridEX_TabsGroups.DataSource Is Nothing Then
                SaveRowGroup()
                CurrentDataRowGroup = sender.getrow().datarow.row
                LoadRowGroup()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_TabsGroups_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Same save, switch and load order as the group handler, applied to the opportunity grid and
    ''' CurrentDataRowOpportunity.
    ''' </summary>
    Private Sub GridEX_TabsOpportunities_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.row > -1 And Not GridEX_TabsOpportunities.DataSource Is Nothing Then
                SaveRowOpportunity()
                CurrentDataRowOpportunity = sender.getrow().datarow.row
                LoadRowOpportunity()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_TabsOpportunities_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Flips Status on the contact grid's current row and makes the indicator fields agree with it.
    ''' Example: True becomes False, so IndicatorTotals is set to False and IndicatorStyle to
    ''' "(none)". False becomes True with IndicatorStyle "GreenCircle", and IndicatorTotals keeps
    ''' its old value. LoadRowContact then refreshes the editors from the row.
    ''' </summary>
    Private Sub GridEX_Tabs_CellValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Status is negated from its stored value rather than taken from the event, so each
            ' call toggles it exactly once; the branches below rewrite it with the value it
            ' already holds.
            GridEX_TabsContacts.GetRow.DataRow.row("Status") = Not GridEX_TabsContacts.GetRow.DataRow.row("Status")
            If GridEX_TabsContacts.GetRow.DataRow.row("Status") = False Then
                GridEX_TabsContacts.GetRow.DataRow.row("Status") = False
                GridEX_TabsContacts.GetRow.DataRow.row("IndicatorTotals") = False
                GridEX_TabsContacts.GetRow.DataRow.row("IndicatorStyle") = "(none)"
            Else
                GridEX_TabsContacts.GetRow.DataRow.row("Status") = True
                GridEX_TabsContacts.GetRow.DataRow.row("IndicatorStyle") = "GreenCircle"
            End If

            LoadRowContact()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Tabs_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Company twin of the contact handler. It toggles Status, sets or clears IndicatorTotals and
    ''' IndicatorStyle to match, then reloads the editors with LoadRowCompany.
    ''' </summary>
    Private Sub GridEX_TabsCompanies_CellValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            GridEX_TabsCompanies.GetRow.DataRow.row("Status") = Not GridEX_TabsCompanies.GetRow.DataRow.row("Status")
            If GridEX_TabsCompanies.GetRow.DataRow.row("Status") = False Then
                GridEX_TabsCompanies.GetRow.DataRow.row("Status") = False
                GridEX_TabsCompanies.GetRow.DataRow.row("IndicatorTotals") = False
                GridEX_TabsCompanies.GetRow.DataRow.row("IndicatorStyle") = "(none)"
            Else
                GridEX_TabsCompanies.GetRow.DataRow.row("Status") = True
                GridEX_TabsCompanies.GetRow.DataRow.row("IndicatorStyle") = "GreenCircle"
            End If

            LoadRowCompany()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_TabsCompanies_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Group twin of the contact handler. It uses the same toggle and indicator rules and ends with
    ''' LoadRowGroup.
    ''' </summary>
    Private Sub GridEX_TabsGroups_CellValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            GridEX_TabsGroups.GetRow.DataRow.row("Status") = Not GridEX_TabsGroups.GetRow.DataRow.row("Status")
            If GridEX_TabsGroups.GetRow.DataRow.row("Status") = False Then
                GridEX_TabsGroups.GetRow.DataRow.row("Status") = False
                GridEX_TabsGroups.GetRow.DataRow.row("IndicatorTotals") = False
                GridEX_TabsGroups.GetRow.DataRow.row("IndicatorStyle") = "(none)"
            Else
                GridEX_TabsGroups.GetRow.DataRow.row("Status") = True
                GridEX_TabsGroups.GetRow.DataRow.row("IndicatorStyle") = "GreenCircle"
            End If

            LoadRowGroup()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_TabsGroups_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opportunity twin of the contact handler. It uses the same toggle and indicator rules and
    ''' ends with LoadRowOpportunity.
    ''' </summary>
    Private Sub GridEX_TabsOpportunities_CellValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            GridEX_TabsOpportunities.GetRow.DataRow.row("Status") = Not GridEX_TabsOpportunities.GetRow.DataRow.row("Status")
            If GridEX_TabsOpportunities.GetRow.DataRow.row("Status") = False Then
                GridEX_TabsOpportunities.GetRow.DataRow.row("Status") = False
                GridEX_TabsOpportunities.GetRow.DataRow.row("IndicatorTotals") = False
                GridEX_TabsOpportunities.GetRow.DataRow.row("IndicatorStyle") = "(none)"
            Else
                GridEX_TabsOpportunities.GetRow.DataRow.row("Status") = True
                GridEX_TabsOpportunities.GetRow.DataRow.row("IndicatorStyle") = "GreenCircle"
            End If

            LoadRowOpportunity()
        Catch ex As Exception
            LogError.Write(ex, "GridEX_TabsOpportunities_CellValueChanged")
        End Try
    End Sub

#End Region

#Region "UiChkSharedPreferences_CheckedChanged"
    ''' <summary>
    ''' Switches the form between shared and personal preferences. The current row is saved first.
    ''' All handlers are then removed, so the grid resets and the programmatic uncheck below cannot
    ''' re-enter this method or the selection handlers. Only administrators or managers may save
    ''' shared preferences, while personal ones can always be saved. The tables are emptied,
    ''' refilled from XML in the chosen folder, rebound, and each editor is reloaded.
    ''' </summary>
    Private Sub UiChkSharedPreferences_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            SaveRow()
            RemoveHandlers()

            Preferences.SharedPreferences = UiChkSharedPreferences.Checked

            If Preferences.SharedPreferences Then
                'set folder path textbox to preference folder path
                Me.txtPreferenceFolderPaths.Text = Preferences.PreferenceFolderShared

                'determine if user has priveleges to save (either admin or manager)
                If HostApplication.ActFramework.Users.GetUser(HostApplication.ActFramework.Contacts.GetMyRecord).Role.Equals(HostApplication.ActFramework.Roles.Role_Administrator) Or HostApplication.ActFramework.Users.GetUser(HostApplication.ActFramework.Contacts.GetMyRecord).Role.Equals(HostApplication.ActFramework.Roles.Role_Manager) Then
                    ' Save rights come from the role of the user tied to the current user's own
                    ' contact record; either the administrator or the manager role grants them.
                    CanSave = True
                    lblPrilagesWarning.Visible = False
                Else
                    CanSave = False
                    lblPrilagesWarning.Visible = True
                End If
            Else
                'set CansSave True becuase user should be able to save personal preferences no matter what permission
                CanSave = True

                'set folder path textbox to preference folder path
                Me.txtPreferenceFolderPaths.Text = Preferences.PreferenceFolder

                lblPrilagesWarning.Visible = False

            End If

            'if they CanSave = True then enable button object to this user, as normal user cannot Save shared preferences object
            If CanSave Then
                btnApply.Enabled = True
                btnOK.Enabled = True
            Else
                ' Without save rights only Apply is disabled; OK stays enabled in both branches.
                btnApply.Enabled = False
                btnOK.Enabled = True
            End If

            'wipe out tabs objects 
            Me.GridEX_TabsContacts.SetDataBinding(Nothing, "")

            ' Each grid's Row is set below zero and the current-row references are cleared before
            ' the tables are emptied, so no row of a cleared table stays current. Only the contact
            ' grid is unbound here; the other three stay bound until they are rebound below.
            Me.GridEX_TabsContacts.Row = -3
            Me.GridEX_TabsCompanies.Row = -3
            Me.GridEX_TabsGroups.Row = -3
            Me.GridEX_TabsOpportunities.Row = -3
            Me.CurrentDataRowContact = Nothing
            Me.CurrentDataRowCompany = Nothing
            Me.CurrentDataRowGroup = Nothing
            Me.CurrentDataRowOpportunity = Nothing

            ' Rows.Clear keeps each table's columns, so the ReadXml calls below fill tables that
            ' hold no earlier rows.
            Me.odtTabsTableContacts.Rows.Clear()
            Me.odtTabsTableCompanies.Rows.Clear()
            Me.odtTabsTablegroups.Rows.Clear()
            Me.odtTabsTableOpportunities.Rows.Clear()

            If Preferences.SharedPreferences Then
                ' Only the contact settings file is tested. When it exists, the other three shared
                ' files are read without their own check. Shared files live in a
                ' Gallanex\TabIndicators subfolder, while personal files sit directly in
                ' PreferenceFolder.
                If Not File.Exists(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettings.xml") Then
                    If CanSave Then
                        ' With no shared files yet, an administrator or manager creates them, and
                        ' their folder, from the emptied tables. WriteSchema stores the column layout
                        ' so the ReadXml calls can restore it. The read-back returns the same empty tables.
                        Directory.CreateDirectory(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators")
                        Me.odtTabsTableContacts.WriteXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettings.xml", XmlWriteMode.WriteSchema)
                        Me.odtTabsTableCompanies.WriteXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsCompany.xml", XmlWriteMode.WriteSchema)
                        Me.odtTabsTablegroups.WriteXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsGroups.xml", XmlWriteMode.WriteSchema)
                        Me.odtTabsTableOpportunities.WriteXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsOpportunity.xml", XmlWriteMode.WriteSchema)
                        Me.odtTabsTableContacts.ReadXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettings.xml")
                        Me.odtTabsTableCompanies.ReadXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsCompany.xml")
                        Me.odtTabsTablegroups.ReadXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsGroups.xml")
                        Me.odtTabsTableOpportunities.ReadXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsOpportunity.xml")
                    Else
                        'tell user he/she cannot see shared preferences if user is not GM or MGR
                        MessageBox.Show("No shared preferences exists at this time. Please log on as administrator or manager to create shared preferences.", "Tab Indicator", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' A user without save rights falls back to personal preferences.
                        ' Unchecking the box here does not re-run this method because the handlers
                        ' were removed above. The flag, save rights, Apply button, warning and
                        ' path text are therefore reset to personal values by hand.
                        Me.UiChkSharedPreferences.Checked = False
                        Preferences.SharedPreferences = False
                        CanSave = True
                        btnApply.Enabled = True
                        lblPrilagesWarning.Visible = False
                        Me.txtPreferenceFolderPaths.Text = Preferences.PreferenceFolder
                        ''then load the xml file for the user from the personal preferences folder.
                        Me.odtTabsTableContacts.ReadXml(Preferences.PreferenceFolder & "\TabSettings.xml")
                        ' Personal files are read without an existence check. A read error is
                        ' logged by the Catch, and Finally still reattaches the handlers.
                        Me.odtTabsTableCompanies.ReadXml(Preferences.PreferenceFolder & "\TabSettingsCompany.xml")
                        Me.odtTabsTablegroups.ReadXml(Preferences.PreferenceFolder & "\TabSettingsGroups.xml")
                        Me.odtTabsTableOpportunities.ReadXml(Preferences.PreferenceFolder & "\TabSettingsOpportunity.xml")
                    End If
                Else
                    ''then load the xml file for the user for shared preferences folder.
                    Me.odtTabsTableContacts.ReadXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettings.xml")
                    Me.odtTabsTableCompanies.ReadXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsCompany.xml")
                    Me.odtTabsTablegroups.ReadXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsGroups.xml")
                    Me.odtTabsTableOpportunities.ReadXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsOpportunity.xml")


                End If
            Else
                ''then load the xml file for the user from the personal preferences folder.
                Me.odtTabsTableContacts.ReadXml(Preferences.PreferenceFolder & "\TabSettings.xml")
                Me.odtTabsTableCompanies.ReadXml(Preferences.PreferenceFolder & "\TabSettingsCompany.xml")
                Me.odtTabsTablegroups.ReadXml(Preferences.PreferenceFolder & "\TabSettingsGroups.xml")
                Me.odtTabsTableOpportunities.ReadXml(Preferences.PreferenceFolder & "\TabSettingsOpportunity.xml")
            End If

            ' Handlers are reattached before the four grids are rebound to the refilled tables, so
            ' any selection event the rebinding raises is handled.
            AddHandlers()

            Me.GridEX_TabsContacts.SetDataBinding(Me.odtTabsTableContacts, "")
            Me.GridEX_TabsCompanies.SetDataBinding(Me.odtTabsTableCompanies, "")
            Me.GridEX_TabsGroups.SetDataBinding(Me.odtTabsTablegroups, "")
            Me.GridEX_TabsOpportunities.SetDataBinding(Me.odtTabsTableOpportunities, "")


            LoadRowContact()
            LoadRowCompany()
            LoadRowGroup()
            LoadRowOpportunity()

            ' Asks the host to refresh its loaded views once all four tables hold the newly chosen
            ' settings.
            HostApplication.RefreshLoadedViews()

        Catch ex As Exception
            LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
        Finally
            ' Reattaches the handlers even after an error. AddHandlers removes them first, so
            ' running it a second time on the success path still leaves one subscription per
            ' event.
            AddHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' Subscribes the shared-preferences checkbox and the four grids' SelectionChanged events.
    ''' Removing first makes repeated calls harmless: RemoveHandler on a handler that is not
    ''' attached does nothing, and without it a second call would make each event run its handler
    ''' twice.
    ''' </summary>
    Private Sub AddHandlers()
        Try
            RemoveHandlers() 'remove first to avoid duplicate add
            AddHandler UiChkSharedPreferences.CheckedChanged, AddressOf UiChkSharedPreferences_CheckedChanged

            AddHandler GridEX_TabsContacts.SelectionChanged, AddressOf GridEX_TabsContacts_SelectionChanged
            AddHandler GridEX_TabsCompanies.SelectionChanged, AddressOf GridEX_TabsCompanies_SelectionChanged
            AddHandler GridEX_TabsGroups.SelectionChanged, AddressOf GridEX_TabsGroups_SelectionChanged
            AddHandler GridEX_TabsOpportunities.SelectionChanged, AddressOf GridEX_TabsOpportunities_SelectionChanged


        Catch ex As Exception
            LogError.Write(ex, "AddHandlers")
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the same five handlers that AddHandlers attaches, so callers can change the
    ''' checkbox and grids in code without triggering the handlers.
    ''' </summary>
    Private Sub RemoveHandlers()
        Try
            RemoveHandler UiChkSharedPreferences.CheckedChanged, AddressOf UiChkSharedPreferences_CheckedChanged

            RemoveHandler GridEX_TabsContacts.SelectionChanged, AddressOf GridEX_TabsContacts_SelectionChanged
            RemoveHandler GridEX_TabsCompanies.SelectionChanged, AddressOf GridEX_TabsCompanies_SelectionChanged
            RemoveHandler GridEX_TabsGroups.SelectionChanged, AddressOf GridEX_TabsGroups_SelectionChanged
            RemoveHandler GridEX_TabsOpportunities.SelectionChanged, AddressOf GridEX_TabsOpportunities_SelectionChanged


        Catch ex As Exception
            LogError.Write(ex, "RemoveHandlers")
        End Try
    End Sub

#End Region

#Region "btnQueryContact_Methods"
    ''' <summary>
    ''' Opens the host's advanced query dialog with no starting criteria, then rebuilds the contact
    ''' query list so a query saved from the dialog appears in it.
    ''' </summary>
    Private Sub btnQueryNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
            RefreshQueryListContact()
        Catch ex As Exception
            LogError.Write(ex, "btnCreateQuery_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected query's criteria from Queries\&lt;name&gt;.qry under the workgroup path
    ''' and opens the advanced query dialog with them. The list text omits the extension, so ".qry"
    ''' is appended. The list is rebuilt whether or not an item was selected.
    ''' </summary>
    Private Sub btnQueryEditContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If lstQueriesContacts.SelectedIndex > -1 Then
                Dim inStream As FileStream = New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & lstQueriesContacts.SelectedItem.ToString & ".qry", FileMode.Open)
                Dim cri As Criteria() = HostFramework.Lookups.LoadLookupCriteria(inStream)
                ' The stream is closed as soon as the criteria are loaded, before the dialog
                ' opens, so the file is not left open during the dialog.
                inStream.Close()
                HostApplication.UILookupManager.ShowAdvancedQuery(cri)
            Else
                MessageBox.Show("Please select an item from the list.", "Tab Indicator", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            RefreshQueryListContact()
        Catch ex As Exception
            LogError.Write(ex, "btnQueryEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected query's .qry file after a Yes/No prompt whose default button is No. A
    ''' file that no longer exists is passed over without a message, and the list is rebuilt
    ''' afterwards either way.
    ''' </summary>
    Private Sub btnQueryDeleteContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If lstQueriesContacts.SelectedIndex > -1 Then
                Dim tFileName As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & lstQueriesContacts.SelectedItem.ToString & ".qry"
                If File.Exists(tFileName) Then
                    If MessageBox.Show("Delete the query file named '" & lstQueriesContacts.SelectedItem.ToString & "'?", "Tab Indicator", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        File.Delete(tFileName)
                    End If
                End If
            Else
                MessageBox.Show("Please select an item from the list.", "Tab Indicator", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            RefreshQueryListContact()
        Catch ex As Exception
            LogError.Write(ex, "btnQueryDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the contact query list from every .qry file in the workgroup's Queries folder. The
    ''' list is cleared first so repeated calls do not duplicate items.
    ''' </summary>
    Private Sub RefreshQueryListContact()
        Try
            lstQueriesContacts.Items.Clear()
            With New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                Dim t As FileInfo
                For Each t In .GetFiles("*.QRY")
                    ' Item text is the file name minus its four-character extension. The item is
                    ' checked when QryFilenames holds the full name as a whole entry ending in ";",
                    ' compared without regard to case. Example: "Hot Leads.qry" shows as "Hot Leads"
                    ' and is checked if QryFilenames holds "HOT LEADS.QRY;". If no contact row is current, the
                    ' first file raises an error, which is logged, and the list stays empty.
                    lstQueriesContacts.Items.Add(t.Name.Substring(0, t.Name.Length - 4), (";" & CurrentDataRowContact.Item("QryFilenames").ToString.ToUpper).Contains(";" & t.Name.Substring(0, t.Name.Length).ToUpper & ";"))
                Next
            End With
        Catch ex As Exception
            LogError.Write(ex, "RefreshQueryListContact")
        End Try
    End Sub
#End Region

#Region " btnQueryCompany_Methods"
    ''' <summary>
    ''' Company counterpart of RefreshQueryListContact, listing .cry files and checking them against
    ''' CurrentDataRowCompany's QryFilenames. Example: "Vendors.cry" is listed as "Vendors" and is
    ''' checked when the field holds "vendors.cry;" in any case. With no current company row, the
    ''' error is logged and the list stays cleared.
    ''' </summary>
    Private Sub RefreshQueryListCompany()
        Try
            lstQueriesCompanies.Items.Clear()
            With New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                Dim t As FileInfo
                For Each t In .GetFiles("*.CRY")
                    lstQueriesCompanies.Items.Add(t.Name.Substring(0, t.Name.Length - 4), (";" & CurrentDataRowCompany.Item("QryFilenames").ToString.ToUpper).Contains(";" & t.Name.Substring(0, t.Name.Length).ToUpper & ";"))
                Next
            End With
        Catch ex As Exception
            LogError.Write(ex, "RefreshQueryListCompany")
        End Try
    End Sub


#End Region


End Class
