' Keeps per-tab indicator settings, held as data rows, in step with the dialog's controls for
' groups, opportunities and contacts. The two save methods read the current row's checkboxes,
' radio buttons and query list. They write the Status, IndicatorStyle, IndicatorTotals, Options
' and QryFilenames columns, then serialize the whole backing DataTable to XML with its schema. The
' load method works the other way for a contact row: it sets the controls from the row and chooses
' which option panel is shown by tab name. All three rely on the shared CurrentDataRow fields, and
' any exception goes to the error log instead of reaching the caller.
Imports Gallanex.Common.Utilities

Partial Public NotInheritable Class frmAbout
    Inherits System.Windows.Forms.Form

#Region "Group"

    ''' <summary>
    ''' Copies the group tab controls into CurrentDataRowGroup and then persists the whole groups
    ''' table; nothing happens when no row is selected or saving is disabled.
    ''' </summary>
    Private Sub SaveRowGroup()
        If CurrentDataRowGroup Is Nothing Then Exit Sub

        If CanSave = False Then Exit Sub
        Try

            ' Status is False only when both icons and counts are off. For example, icons off with
            ' counts on gives Status True and IndicatorStyle "(none)", so a count-only indicator
            ' is still active.
            If ((chkOptionIconsGroups.Checked = False) And (chkDisplayGenricCountGroups.Checked = False)) Then
                CurrentDataRowGroup.Item("Status") = False
                CurrentDataRowGroup.Item("IndicatorStyle") = "(none)"
            Else
                CurrentDataRowGroup.Item("Status") = True
                If chkOptionIconsGroups.Checked = False Then
                    CurrentDataRowGroup.Item("IndicatorStyle") = "(none)"
                Else
                    ' Each button is tested with its own If, so the last checked button in this
                    ' order decides the style. If none is checked, IndicatorStyle keeps whatever
                    ' value the row already held.
                    If radOptionGreenCirclesGroups.Checked = True Then
                        CurrentDataRowGroup.Item("IndicatorStyle") = "GreenCircle"
                    End If
                    If radOptionYellowCirclesGroups.Checked = True Then
                        CurrentDataRowGroup.Item("IndicatorStyle") = "YellowCircle"
                    End If
                    If radOptionRedCirclesGroups.Checked = True Then
                        CurrentDataRowGroup.Item("IndicatorStyle") = "RedCircle"
                    End If

                    If radOptionCheckBoxGroups.Checked = True Then
                        CurrentDataRowGroup.Item("IndicatorStyle") = "CheckBox"
                    End If

                    If radOptionBlueXGroups.Checked = True Then
                        CurrentDataRowGroup.Item("IndicatorStyle") = "BlueX"
                    End If

                    If radOptionPlusSignGroups.Checked = True Then
                        CurrentDataRowGroup.Item("IndicatorStyle") = "PlusSign"
                    End If

                End If
            End If
            ' Totals are taken from the checkbox before the tab switch, so the Case Else branch
            ' below can still force them off for tabs that have no count.
            CurrentDataRowGroup.Item("IndicatorTotals") = chkDisplayGenricCountGroups.Checked
            Select Case CurrentDataRowGroup.Item("TabName")
                Case "opportunityTab"
                    If radOpportunitiesCountOpenGroups.Checked = True Then
                        ' The Contains test stops the token from being appended twice. For
                        ' example, Options "" becomes "ONLYOPEN;", and a second save with the same
                        ' choice leaves it as it is.
                        If CurrentDataRowGroup.Item("Options").ToString.Contains("ONLYOPEN;") = False Then
                            CurrentDataRowGroup.Item("Options") = CurrentDataRowGroup.Item("Options").ToString & "ONLYOPEN;"
                        End If
                    Else
                        ' Replace strips every occurrence of the token and leaves other
                        ' semicolon-terminated options in place, so "ONLYOPEN;X;" becomes "X;".
                        CurrentDataRowGroup.Item("Options") = CurrentDataRowGroup.Item("Options").ToString.Replace("ONLYOPEN;", "")
                    End If
                Case "activitiesTab"
                    If radActivitiesCountUnclearedGroups.Checked = True Then
                        If CurrentDataRowGroup.Item("Options").ToString.Contains("ONLYUNCLEARED;") = False Then
                            CurrentDataRowGroup.Item("Options") = CurrentDataRowGroup.Item("Options").ToString & "ONLYUNCLEARED;"
                        End If
                    Else
                        CurrentDataRowGroup.Item("Options") = CurrentDataRowGroup.Item("Options").ToString.Replace("ONLYUNCLEARED;", "")
                    End If

                Case "contactsTab", "historyTab", "notesTab", "libraryTab", "contactAssociationTab", "secondaryTab", "groupsTab"
                    If radOpportunitiesCountOpenGroups.Checked = True Then
                        If CurrentDataRowGroup.Item("Options").ToString.Contains("ONLYOPEN;") = False Then
                            CurrentDataRowGroup.Item("Options") = CurrentDataRowGroup.Item("Options").ToString & "ONLYOPEN;"
                        End If
                    Else
                        CurrentDataRowGroup.Item("Options") = CurrentDataRowGroup.Item("Options").ToString.Replace("ONLYOPEN;", "")
                    End If

                ' Tabs not listed here support no count, except custom tabs whose names contain
                ' "_GallanexCustomTab".
                Case Else
                    ' The empty Then branch leaves custom tabs with the checkbox value. Every
                    ' other unlisted tab has its totals cleared.
                    If CurrentDataRowGroup.Item("TabName").ToString.Contains("_GallanexCustomTab") = True Then
                    Else
                        CurrentDataRowGroup.Item("IndicatorTotals") = False
                    End If

            End Select
            Dim strQryString As String = String.Empty
            Dim intQry As Integer
            ' Builds a semicolon-separated list of the checked queries with the group extension
            ' added. For example, items A, B and C with A and C checked give "A.gry;C.gry".
            For intQry = 0 To lstQueriesGroups.Items.Count - 1
                If lstQueriesGroups.GetItemChecked(intQry) = True Then
                    strQryString = strQryString + IIf(strQryString = String.Empty, "", ";") + lstQueriesGroups.Items(intQry).ToString + ".gry"
                End If
            Next
            ' Wrapping the list in semicolons puts every name, the first and last included,
            ' between separators, as in ";A.gry;C.gry;". With nothing checked, the stored value is
            ' ";;".
            CurrentDataRowGroup.Item("QryFilenames") = ";" & strQryString & ";"
            ' The whole table is written, not only this row, and WriteSchema keeps the column
            ' types so the file can be read back into a typed table.
            If (Not (odtTabsTablegroups Is Nothing)) Then
                ' In shared mode the file goes to the Gallanex\TabIndicators subfolder, where the
                ' settings are read, when TabSettingsGroups.xml already exists there. Otherwise it
                ' is created in the shared folder itself.
                If Preferences.SharedPreferences = True Then
                    ' The subfolder file is overwritten only if it already exists; otherwise a new
                    ' file is written directly in the shared folder.
                    If System.IO.File.Exists(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsGroups.xml") = True Then
                        If CanSave = True Then
                            odtTabsTablegroups.WriteXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsGroups.xml", XmlWriteMode.WriteSchema)
                        End If
                    Else
                        odtTabsTablegroups.WriteXml(Preferences.PreferenceFolderShared & "\TabSettingsGroups.xml", XmlWriteMode.WriteSchema)
                    End If
                Else
                    ' Without shared preferences, the file always goes to the user's own
                    ' preference folder under the same name.
                    odtTabsTablegroups.WriteXml(Preferences.PreferenceFolder & "\TabSettingsGroups.xml", XmlWriteMode.WriteSchema)
                End If
            End If

        Catch ex As Exception
            ' The row's column changes made before the exception stay in memory even though the
            ' file write may not have happened.
            LogError.Write(ex, "SavePreferences")
        End Try


    End Sub
#End Region

#Region "Opportunities"

    ''' <summary>
    ''' Same flow as the group save, but it uses the opportunity controls, writes
    ''' TabSettingsOpportunity.xml and adds ".ory" to query names.
    ''' </summary>
    Private Sub SaveRowOpportunity()
        If CurrentDataRowOpportunity Is Nothing Then Exit Sub

        If CanSave = False Then Exit Sub
        Try

            ' As with groups, Status turns off only when neither icons nor counts are selected.
            If ((chkOptionIconsOpportunities.Checked = False) And (chkDisplayGenricCountOpportunities.Checked = False)) Then
                CurrentDataRowOpportunity.Item("Status") = False
                CurrentDataRowOpportunity.Item("IndicatorStyle") = "(none)"
            Else
                CurrentDataRowOpportunity.Item("Status") = True
                If chkOptionIconsOpportunities.Checked = False Then
                    CurrentDataRowOpportunity.Item("IndicatorStyle") = "(none)"
                Else
                    ' The last checked button in this order sets the style; with none checked, the
                    ' previous style stays.
                    If radOptionGreenCirclesOpportunities.Checked = True Then
                        CurrentDataRowOpportunity.Item("IndicatorStyle") = "GreenCircle"
                    End If
                    If radOptionYellowCirclesOpportunities.Checked = True Then
                        CurrentDataRowOpportunity.Item("IndicatorStyle") = "YellowCircle"
                    End If
                    If radOptionRedCirclesOpportunities.Checked = True Then
                        CurrentDataRowOpportunity.Item("IndicatorStyle") = "RedCircle"
                    End If

                    If radOptionCheckBoxOpportunities.Checked = True Then
                        CurrentDataRowOpportunity.Item("IndicatorStyle") = "CheckBox"
                    End If

                    If radOptionBlueXOpportunities.Checked = True Then
                        CurrentDataRowOpportunity.Item("IndicatorStyle") = "BlueX"
                    End If

                    If radOptionPlusSignOpportunities.Checked = True Then
                        CurrentDataRowOpportunity.Item("IndicatorStyle") = "PlusSign"
                    End If

                End If
            End If
            ' Set before the tab switch so the Case Else branch can override it for tabs with no
            ' count.
            CurrentDataRowOpportunity.Item("IndicatorTotals") = chkDisplayGenricCountOpportunities.Checked
            Select Case CurrentDataRowOpportunity.Item("TabName")
                Case "activitiesTab"
                    ' The token is added once when uncleared-only counting is chosen, and every
                    ' copy is removed otherwise.
                    If radActivitiesCountUnclearedOpportunities.Checked = True Then
                        If CurrentDataRowOpportunity.Item("Options").ToString.Contains("ONLYUNCLEARED;") = False Then
                            CurrentDataRowOpportunity.Item("Options") = CurrentDataRowOpportunity.Item("Options").ToString & "ONLYUNCLEARED;"
                        End If
                    Else
                        CurrentDataRowOpportunity.Item("Options") = CurrentDataRowOpportunity.Item("Options").ToString.Replace("ONLYUNCLEARED;", "")
                    End If

                ' These tabs keep the checkbox's totals value, and their Options are left
                ' unchanged.
                Case "productsTab", "groupsTab", "contactsTab", "notesTab", "libraryTab", "historyTab"

                Case Else
                    ' Custom tabs keep the checkbox value; any other unlisted tab has totals
                    ' forced to False.
                    If CurrentDataRowOpportunity.Item("TabName").ToString.Contains("_GallanexCustomTab") = True Then
                    Else
                        CurrentDataRowOpportunity.Item("IndicatorTotals") = False
                    End If

            End Select
            Dim strQryString As String = String.Empty
            Dim intQry As Integer
            ' Same list format as for groups, with ".ory" added, so B and D checked gives
            ' ";B.ory;D.ory;".
            For intQry = 0 To lstQueriesOpportunities.Items.Count - 1
                If lstQueriesOpportunities.GetItemChecked(intQry) = True Then
                    strQryString = strQryString + IIf(strQryString = String.Empty, "", ";") + lstQueriesOpportunities.Items(intQry).ToString + ".ory"
                End If
            Next
            CurrentDataRowOpportunity.Item("QryFilenames") = ";" & strQryString & ";"
            ' The shared path uses the subfolder file only if it already exists; otherwise the
            ' file is written to the shared folder root or to the user's folder.
            If Not (odtTabsTableOpportunities Is Nothing) Then
                ' The shared-folder branch follows the same rule as for groups: the subfolder is
                ' used when the file exists in it.
                If Preferences.SharedPreferences = True Then
                    If System.IO.File.Exists(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsOpportunity.xml") = True Then
                        If CanSave = True Then
                            odtTabsTableOpportunities.WriteXml(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsOpportunity.xml", XmlWriteMode.WriteSchema)
                        End If
                    Else
                        odtTabsTableOpportunities.WriteXml(Preferences.PreferenceFolderShared & "\TabSettingsOpportunity.xml", XmlWriteMode.WriteSchema)
                    End If
                Else
                    odtTabsTableOpportunities.WriteXml(Preferences.PreferenceFolder & "\TabSettingsOpportunity.xml", XmlWriteMode.WriteSchema)
                End If
            End If

        Catch ex As Exception
            ' Errors are logged and not raised, so the caller gets no signal that the save failed.
            LogError.Write(ex, "SavePreferences")
        End Try


    End Sub
#End Region


    ''' <summary>
    ''' Fills the contact tab controls from CurrentDataRowContact. It chooses one option panel and
    ''' the label text from the row's TabName, and for query-based tabs it reloads the query list.
    ''' </summary>
    Private Sub LoadRowContact()
        Try
            If (CurrentDataRowContact Is Nothing) Then
                Exit Sub
            Else

                'Loading Generic controls
                pnlAactivityContacts.Visible = False
                ' Every panel is hidden first. Each branch of the tab switch below then shows
                ' exactly one, so panels from a previously loaded row do not stay visible.
                pnlOpportunityContacts.Visible = False

                pnlQryContacts.Visible = False

                pnlGenericContacts.Visible = False

                ' A style of "(none)" only clears the icons checkbox and leaves the radio buttons
                ' as they were. Any unknown style turns icons on and falls back to green circles.
                Select Case CurrentDataRowContact.Item("IndicatorStyle")
                    Case "(none)"
                        chkOptionIconsContacts.Checked = False
                        Exit Select
                    Case "GreenCircle"
                        chkOptionIconsContacts.Checked = True
                        radOptionGreenCirclesContacts.Checked = True
                        Exit Select
                    Case "YellowCircle"
                        chkOptionIconsContacts.Checked = True
                        radOptionYellowCirclesContacts.Checked = True
                        Exit Select
                    Case "RedCircle"
                        chkOptionIconsContacts.Checked = True
                        radOptionRedCirclesContacts.Checked = True
                        Exit Select
                    Case "CheckBox"
                        chkOptionIconsContacts.Checked = True
                        radOptionCheckBoxContacts.Checked = True
                        Exit Select
                    Case "BlueX"
                        chkOptionIconsContacts.Checked = True
                        radOptionBlueXContacts.Checked = True
                        Exit Select
                    Case "PlusSign"
                        chkOptionIconsContacts.Checked = True
                        radOptionPlusSignContacts.Checked = True
                        Exit Select
                    Case Else
                        chkOptionIconsContacts.Checked = True
                        radOptionGreenCirclesContacts.Checked = True
                End Select
                ' A DBNull totals value shows as unchecked; any other value is converted to
                ' Boolean when assigned.
                If CurrentDataRowContact.Item("IndicatorTotals") Is DBNull.Value Then
                    chkDisplayGenricCountContacts.Checked = False
                Else
                    chkDisplayGenricCountContacts.Checked = CurrentDataRowContact.Item("IndicatorTotals")
                End If
                ' Enabled is restored on every load because the query branch below disables it,
                ' and the setting would otherwise carry over to the next row.
                chkDisplayGenricCountContacts.Enabled = True
                ' Label and radio texts are reset to defaults here, so only the tabs that need
                ' different wording overwrite them.
                lblExampleContacts.Text = "Example: "

                lblOptionsContacts.Text = "Display indicator if count is greater then 0."
                radCountAllGenericContacts.Text = "Count all records."

                Select Case CurrentDataRowContact.Item("TabName")

                    Case "opportunityTab"

                        pnlOpportunityContacts.Visible = True

                        ' Whether the "ONLYOPEN;" token is present decides which of the two radio
                        ' buttons is checked; both are set explicitly so the opposite one is
                        ' cleared.
                        If CurrentDataRowContact.Item("Options").ToString.Contains("ONLYOPEN;") = True Then
                            radOpportunitiesCountOpenContacts.Checked = True
                            radOpportunitiesCountAllContacts.Checked = False
                        Else
                            radOpportunitiesCountOpenContacts.Checked = False
                            radOpportunitiesCountAllContacts.Checked = True
                        End If
                        lblExampleContacts.Text = "Example: 'Opportunities (5)'"

                    Case "activitiesTab"

                        pnlAactivityContacts.Visible = True

                        ' The same rule applies to "ONLYUNCLEARED;": present means uncleared only,
                        ' absent means all activities.
                        If CurrentDataRowContact.Item("Options").ToString.Contains("ONLYUNCLEARED;") = True Then
                            radActivitiesCountUnclearedContacts.Checked = True
                            radActivitiesCountAllContacts.Checked = False
                        Else
                            radActivitiesCountUnclearedContacts.Checked = False
                            radActivitiesCountAllContacts.Checked = True
                        End If
                        lblExampleContacts.Text = "Example: 'Activities (8)'"

                    ' Generic tabs share one panel and differ only in wording. libraryTab has no
                    ' case of its own in the inner switch, so it gets the default text with the
                    ' Documents example.
                    Case "historyTab", "notesTab", "libraryTab", "contactAssociationTab", "secondaryTab", "groupsTab"

                        pnlGenericContacts.Visible = True
                        chkDisplayGenricCountContacts.Visible = True

                        ' Reads the totals again with the same DBNull rule as above, so the result
                        ' is the same checkbox state.
                        If CurrentDataRowContact.Item("IndicatorTotals") Is DBNull.Value Then
                            chkDisplayGenricCountContacts.Checked = False
                        Else
                            chkDisplayGenricCountContacts.Checked = CurrentDataRowContact.Item("IndicatorTotals")
                        End If

                        Select Case CurrentDataRowContact.Item("TabName")

                            Case "historyTab"
                                radCountAllGenericContacts.Text = "Count all Histories."
                                lblExampleContacts.Text = "Example: 'Histories (15)'"

                            Case "notesTab"
                                radCountAllGenericContacts.Text = "Count all Notes."
                                lblExampleContacts.Text = "Example: 'Notes (15)'"

                            Case "contactAssociationTab"
                                radCountAllGenericContacts.Text = "Count all Relations."
                                lblExampleContacts.Text = "Example: 'Relations (2)'"

                            Case "secondaryTab"
                                radCountAllGenericContacts.Text = "Count all Secondary records."
                                lblExampleContacts.Text = "Example: 'Secondary (3)'"

                            Case "groupsTab"
                                radCountAllGenericContacts.Text = "Count all Groups/Companies."
                                lblExampleContacts.Text = "Example: 'Groups/Companies (1/3)'"

                            Case Else
                                radCountAllGenericContacts.Text = "Count all records."
                                lblExampleContacts.Text = "Example: 'Documents (3)'"
                        End Select


                    Case Else
                        ' Custom tabs use the generic panel, with the row's DisplayName in the
                        ' radio text. For example, DisplayName "Projects" gives "Count all
                        ' Projects records."
                        If CurrentDataRowContact.Item("TabName").ToString.Contains("_GallanexCustomTab") = True Then
                            pnlGenericContacts.Visible = True
                            radCountAllGenericContacts.Text = "Count all " + CurrentDataRowContact.Item("DisplayName") + " records."
                            chkDisplayGenricCountContacts.Enabled = True
                        Else
                            ' Any other tab name is treated as query-based. The count option is
                            ' disabled, the label describes matching criteria and the query list
                            ' is rebuilt for this row.
                            pnlQryContacts.Visible = True
                            chkDisplayGenricCountContacts.Enabled = False
                            lblOptionsContacts.Text = "Display indicator if contact matches criteria"
                            RefreshQueryListContact()
                        End If

                End Select
            End If

        Catch ex As Exception
            ' Failures are logged under this method's name, and the controls may be left partly
            ' updated.
            LogError.Write(ex, "LoadRowContact")
        End Try
    End Sub

End Class
