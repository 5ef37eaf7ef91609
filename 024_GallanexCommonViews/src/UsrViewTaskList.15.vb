' Bulk-edits the activities selected in the task grid: it links them to contacts, companies or
' groups, or attaches them to or detaches them from a project record, then reloads the list. Each
' routine follows the same path: it rejects an empty selection, shows a picker dialog, and on
' confirmation walks the selected grid rows. For each row it reads the activity held in the row's
' ACTActivity column, changes it and saves it. The contact, company and group routines place a
' Replace/Append combo box on their picker and read its choice after the dialog closes. All
' routines share the class-level oProgressBar, which is shown only when more than five rows are
' selected. They show the wait cursor during the loop and send failures to the error log under a
' routine name instead of the caller.
Imports System.ComponentModel
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl


#Region "Class Variables"


#End Region

#Region "Private Routines -- Project Structuring"

    ''' <summary>
    ''' Links every selected activity to contacts picked in the host's contact picker. It either
    ''' replaces the activity's current contacts or adds to them, according to the combo box this
    ''' routine places on the picker.
    ''' </summary>
    Private Sub AttachToContacts()
        Try
            Dim SelRow As Janus.Windows.GridEX.GridEXSelectedItem
            Dim ocmbActivities As System.Windows.Forms.ComboBox
            Dim oActivity As Act.Framework.Activities.Activity
            Dim oContact As Act.Framework.Contacts.Contact

            Dim SortCriteria As Act.Shared.Collections.SortCriteria()
            Dim EntityList As Act.Framework.Contacts.ContactList
            Dim ocontactPicker As Act.UI.Contacts.ContactPickerDialog

            ' With nothing selected the routine stops here, before any dialog or field descriptor
            ' is built.
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            EntityList = Nothing

            Dim ContactLastNameField As ContactFieldDescriptor
            Dim ContactFirstNameField As ContactFieldDescriptor

            ' The last-name and first-name descriptors set the order of the list shown in the
            ' picker: contacts appear by last name, then first name, both ascending.
            ContactLastNameField = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            ContactFirstNameField = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            ' ReDim with upper bound 1 gives two slots: index 0 for last name and index 1 for
            ' first name. A tie on last name is settled by first name.
            ReDim SortCriteria(1)

            SortCriteria(0) = New Act.Shared.Collections.SortCriteria(ContactLastNameField, ListSortDirection.Ascending)
            SortCriteria(1) = New Act.Shared.Collections.SortCriteria(ContactFirstNameField, ListSortDirection.Ascending)
            ' EntityList is still Nothing here, so the picker opens with no contacts preselected
            ' and lists the contacts from GetContacts in the sort order above.
            ocontactPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(SortCriteria), EntityList)

            ocontactPicker.SelectedContactRequired = True
            ocontactPicker.Text = "Select " & PreferencesTLP.GetValue("ACT.Entity.Contact.Text")

            ' The Replace/Append choice is a plain combo box added to the picker's own Controls at
            ' a fixed position. Its SelectedIndex is read after ShowDialog returns, while the
            ' picker object still exists. Index 0 is Replace and index 1 is Append.
            ocmbActivities = New ComboBox
            ocmbActivities.DropDownStyle = ComboBoxStyle.DropDownList
            ocmbActivities.Items.Add("Replace " & PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & " in selected rows")
            ocmbActivities.Items.Add("Append " & PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & " to selected rows")
            ocontactPicker.Controls.Add(ocmbActivities)
            ocmbActivities.Location = New Point(341, 92)
            ocmbActivities.Size = New Size(271, 21)
            ' Replace is preselected, so a user who never touches the combo clears the existing
            ' contact links of every selected row.
            ocmbActivities.SelectedIndex = 0

            If ocontactPicker.ShowDialog() = DialogResult.OK Then
                ' Even with SelectedContactRequired set, an OK with an empty selection is caught
                ' here. The picker is disposed before leaving because Exit Sub skips the Dispose
                ' at the end.
                If ocontactPicker.SelectedContacts.Count = 0 Then
                    MessageBox.Show("You must select at least one " & PreferencesTLP.GetValue("ACT.Entity.Contact.Text") & ".", "Gallanex.UI.Impact.TaskList.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ocontactPicker.Dispose()
                    Exit Sub
                End If

                ' The progress window appears only above five selected rows; for example, 8
                ' selected rows give a Maximum of 8. Maximum counts every selected item, but steps
                ' happen only for Record rows, so other row types in the selection leave the bar
                ' short of full.
                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v4: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()

                End If

                ' The previous cursor is kept so it can be put back after the loop. The catch
                ' block cannot reach it, because it is declared inside this branch.
                Dim oldCursor As Cursor = Cursor.Current

                Cursor.Current = Cursors.WaitCursor

                For Each SelRow In usrGridEXActivities.GridExActivities.SelectedItems
                    If SelRow.RowType = RowType.Record Then

                        ' oProgressBar is shared at class level and stays set after a run closes
                        ' it. The Visible check keeps this run from stepping a bar that was not
                        ' shown for it.
                        If UsrViewTaskList.oProgressBar Is Nothing = False Then
                            If UsrViewTaskList.oProgressBar.Visible = True Then
                                UsrViewTaskList.oProgressBar.ProgressBar1.PerformStep()
                            End If
                        End If

                        oActivity = Nothing
                        ' Each grid row carries its activity object in the ACTActivity column of
                        ' the underlying data row; rows where that value is Nothing are skipped.
                        oActivity = SelRow.GetRow().DataRow.item("ACTActivity")

                        If oActivity Is Nothing = False Then

                            ' Any index other than 0 means Append: the picked contacts are added
                            ' on top of those already linked, with no Clear.
                            If ocmbActivities.SelectedIndex = 0 Then
                                ' Replace takes the activity's contacts off, then links the chosen
                                ' ones.
                                oActivity.ActivityContacts.Clear()
                                For Each oContact In ocontactPicker.SelectedContacts
                                    Gallanex.Common.Classes.Activities.AddContactToActivity(oActivity, oContact)
                                Next
                            Else
                                For Each oContact In ocontactPicker.SelectedContacts
                                    Gallanex.Common.Classes.Activities.AddContactToActivity(oActivity, oContact)
                                Next
                            End If
                            ' Update runs once per activity, after all contact changes for it, to
                            ' save that activity.
                            oActivity.Update()
                        End If
                    End If
                Next
                If UsrViewTaskList.oProgressBar Is Nothing = False Then
                    UsrViewTaskList.oProgressBar.Close()
                End If

                Cursor.Current = oldCursor

                ' The list is reloaded only after every selected activity has been saved, so the
                ' grid shows the new links.
                RefreshTaskListPlus()

            End If
            ' Dispose also runs when the picker is cancelled, because only the OK branch is
            ' skipped.
            ocontactPicker.Dispose()
        Catch ex As Exception
            ' On failure the progress window is closed only if it is still visible, and the cursor
            ' goes to the default rather than the saved one. The error is then logged under this
            ' routine's name and not rethrown.
            If UsrViewTaskList.oProgressBar Is Nothing = False Then
                If UsrViewTaskList.oProgressBar.Visible = True Then
                    UsrViewTaskList.oProgressBar.Close()
                End If
            End If
            Cursor.Current = Cursors.Default
            LogError.Write(ex, "AttachToContacts")
        End Try
    End Sub

    ''' <summary>
    ''' Company version of the contact routine. It uses the shared company/group selection form in
    ''' company mode, with the Replace/Append combo at a different fixed position.
    ''' </summary>
    Private Sub AttachToCompanies()

        Try
            Dim SelRow As Janus.Windows.GridEX.GridEXSelectedItem
            Dim ocmbActivities As System.Windows.Forms.ComboBox
            Dim oActivity As Act.Framework.Activities.Activity
            Dim oEntity As Act.Framework.Companies.Company

            Dim EntityList As Act.Framework.Companies.CompanyList
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            EntityList = Nothing

            Dim ofrm As frmSelectGroupCompany
            ' The form is built with the host framework and the name of the managed project
            ' entity. It starts with no companies preselected because EntityList is Nothing.
            ofrm = New frmSelectGroupCompany(HostFramework, EntityManagerProject.ManagedEntity.Name)
            ofrm.SelectedCompanies = EntityList
            ofrm.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
            ocmbActivities = New ComboBox
            ocmbActivities.DropDownStyle = ComboBoxStyle.DropDownList
            ocmbActivities.Items.Add("Replace " & PreferencesTLP.GetValue("ACT.Entity.Company.Text") & " in selected rows")
            ocmbActivities.Items.Add("Append " & PreferencesTLP.GetValue("ACT.Entity.Company.Text") & " to selected rows")
            ofrm.Controls.Add(ocmbActivities)
            ocmbActivities.Location = New Point(95, 2)
            ocmbActivities.Size = New Size(271, 21)
            ocmbActivities.SelectedIndex = 0
            If ofrm.ShowDialog() = DialogResult.OK Then
                ' After OK, an empty company selection shows a message, disposes the form and
                ' exits before any activity is touched.
                If ofrm.SelectedCompanies.Count = 0 Then
                    MessageBox.Show("You must select at least one " & PreferencesTLP.GetValue("ACT.Entity.Company.Text") & ".", "Gallanex.UI.Impact.TaskList.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ofrm.Dispose()
                    Exit Sub
                End If
                ' The same rule as the contact routine applies: the bar appears only for more than
                ' five selected rows, with Maximum set to the full selection count.
                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v4: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()

                End If

                Dim oldCursor As Cursor = Cursor.Current

                Cursor.Current = Cursors.WaitCursor

                For Each SelRow In usrGridEXActivities.GridExActivities.SelectedItems
                    If SelRow.RowType = RowType.Record Then

                        If Not oProgressBar Is Nothing Then
                            If oProgressBar.Visible Then
                                oProgressBar.ProgressBar1.PerformStep()
                            End If
                        End If

                        oActivity = Nothing
                        oActivity = SelRow.GetRow().DataRow.item("ACTActivity")

                        If Not oActivity Is Nothing Then

                            ' Replace hands the whole selected company list to SetCompanies in one
                            ' call. Append adds companies one at a time through the shared helper,
                            ' which also receives the host framework.
                            If ocmbActivities.SelectedIndex = 0 Then
                                ' Replace Link
                                oActivity.SetCompanies(ofrm.SelectedCompanies)
                            Else
                                ' Append Link
                                For Each oEntity In ofrm.SelectedCompanies
                                    Gallanex.Common.Classes.Activities.AddCompanyToActivity(HostFramework, oActivity, oEntity)
                                Next
                            End If
                            ' Saves the activity once after its company links have changed.
                            oActivity.Update()
                        End If
                    End If
                Next
                If Not oProgressBar Is Nothing Then
                    oProgressBar.Close()
                End If

                Cursor.Current = oldCursor

                RefreshTaskListPlus()

            End If
            ofrm.Dispose()
        Catch ex As Exception
            ' AndAlso short-circuits, so Visible is never read when the bar is Nothing.
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            Cursor.Current = Cursors.Default
            LogError.Write(ex, "AttachToCompanies")
        End Try


    End Sub

    ''' <summary>
    ''' Group version of the company routine. It uses the same selection form in group mode, with
    ''' the Replace/Append combo at the same position.
    ''' </summary>
    Private Sub AttachToGroups()

        Try
            Dim SelRow As Janus.Windows.GridEX.GridEXSelectedItem
            Dim ocmbActivities As System.Windows.Forms.ComboBox
            Dim oActivity As Act.Framework.Activities.Activity
            Dim oEntity As Act.Framework.Groups.Group

            Dim EntityList As Act.Framework.Groups.GroupList
            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            EntityList = Nothing
            Dim ofrm As frmSelectGroupCompany
            ofrm = New frmSelectGroupCompany(HostFramework, EntityManagerProject.ManagedEntity.Name)
            ofrm.SelectedGroups = EntityList
            ofrm.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
            ocmbActivities = New ComboBox
            ocmbActivities.DropDownStyle = ComboBoxStyle.DropDownList
            ocmbActivities.Items.Add("Replace " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & " in selected rows")
            ocmbActivities.Items.Add("Append " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & " to selected rows")
            ofrm.Controls.Add(ocmbActivities)
            ocmbActivities.Location = New Point(95, 2)
            ocmbActivities.Size = New Size(271, 21)
            ocmbActivities.SelectedIndex = 0
            If ofrm.ShowDialog() = DialogResult.OK Then

                ' OrElse treats a Nothing group list the same as an empty one, so Count is never
                ' read on Nothing.
                If ofrm.SelectedGroups Is Nothing OrElse ofrm.SelectedGroups.Count = 0 Then
                    MessageBox.Show("You must select at least one " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & ".", "Gallanex.UI.Impact.TaskList.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ofrm.Dispose()
                    Exit Sub
                End If

                If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                    oProgressBar = New frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v4: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()

                End If

                Dim oldCursor As Cursor = Cursor.Current

                Cursor.Current = Cursors.WaitCursor

                For Each SelRow In usrGridEXActivities.GridExActivities.SelectedItems
                    If SelRow.RowType = RowType.Record Then

                        If Not oProgressBar Is Nothing Then
                            If oProgressBar.Visible Then
                                oProgressBar.ProgressBar1.PerformStep()
                            End If
                        End If


                        oActivity = Nothing
                        oActivity = SelRow.GetRow().DataRow.item("ACTActivity")

                        If Not oActivity Is Nothing Then

                            ' Replace sets the activity's groups to the selected list in one call.
                            ' Append adds each group through the helper, leaving existing groups
                            ' in place.
                            If ocmbActivities.SelectedIndex = 0 Then

                                ' Replace Link
                                oActivity.SetGroups(ofrm.SelectedGroups)
                            Else
                                ' Append Link
                                For Each oEntity In ofrm.SelectedGroups
                                    Gallanex.Common.Classes.Activities.AddGroupToActivity(HostFramework, oActivity, oEntity)
                                Next
                            End If
                            ' Saves the activity once after its group links have changed.
                            oActivity.Update()
                        End If
                    End If
                Next
                If Not oProgressBar Is Nothing Then
                    oProgressBar.Close()
                End If

                Cursor.Current = oldCursor

                RefreshTaskListPlus()

            End If
            ofrm.Dispose()
        Catch ex As Exception
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            Cursor.Current = Cursors.Default
            LogError.Write(ex, "AttachToGroups")
        End Try


    End Sub


    ''' <summary>
    ''' Detaches every selected activity from its project relation after a Yes/No confirmation. It
    ''' needs a project entity to be configured; otherwise it sends the user to the About window.
    ''' </summary>
    Friend Sub AttachToProjectUnattach()
        Try
            Dim msg As String
            Dim sentry As Janus.Windows.GridEX.GridEXSelectedItem
            Dim oActivity As Act.Framework.Activities.Activity

            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' EntityManagerProject being Nothing means no project table is set; the Else branch
            ' below handles that case.
            If Not EntityManagerProject Is Nothing Then
                msg = "Unattach this activity?"
                ' For example, with 3 rows selected the question reads "Unattach these 3
                ' activities?"; a single row keeps the singular text.
                If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count > 1 Then
                    msg = "Unattach these " & usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString & " activities?"
                End If
                ' Button2 makes No the default, so pressing Enter leaves every activity attached.
                If MessageBox.Show(msg, "Impact - Task List Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v4: Attaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()

                    End If

                    Dim oldCursor As Cursor = Cursor.Current

                    Cursor.Current = Cursors.WaitCursor


                    For Each sentry In usrGridEXActivities.GridExActivities.SelectedItems
                        If sentry.RowType = RowType.Record Then

                            If Not oProgressBar Is Nothing Then
                                If oProgressBar.Visible Then
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If
                            End If

                            oActivity = Nothing
                            oActivity = sentry.GetRow().DataRow.item("ACTActivity")

                            If Not oActivity Is Nothing Then
                                ' Removes the activity's relation row in View data mode; no new
                                ' relation is written.
                                CustomSubEntityRelations.DeleteRelationRow(HostFramework, GallanexEnumorators.EntityDataMode.View, oActivity)
                            End If
                        End If
                    Next
                    If Not oProgressBar Is Nothing Then
                        oProgressBar.Close()
                    End If
                    ' Here the list is reloaded before the cursor is restored, the opposite order
                    ' from the attach routines.
                    RefreshTaskListPlus()

                    Cursor.Current = oldCursor

                End If
            Else
                MessageBox.Show("Please select a custom table as your default project table.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
                OpenAbout()
            End If

        Catch ex As Exception
            ' Errors are logged under the name UnattachToParent.
            LogError.Write(ex, "UnattachToParent")
        End Try
    End Sub

    ''' <summary>
    ''' Attaches the selected activities to a parent record chosen in an entity and sub-item
    ''' selection form. If the form returns Abort, it detaches them instead; any other result
    ''' changes nothing.
    ''' </summary>
    Friend Sub AttachToProject()
        Try
            Dim SelRow As Janus.Windows.GridEX.GridEXSelectedItem
            Dim oActivity As Act.Framework.Activities.Activity

            Dim ofrm As Gallanex.Common.Classes.frmSelectEntityAndSubItem
            Dim dlgRes As DialogResult

            Dim oPreferencesImpact As Gallanex.Common.Classes.Preferences_Impact


            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            oPreferencesImpact = Nothing

            ' Impact preferences are read from the user's Documents folder under the Gallanex
            ' Impact V4 and Gallanex.UI.Toolkit subfolders.
            oPreferencesImpact = New Gallanex.Common.Classes.Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", String.Empty)


            ' The form receives the preferences object and, as its starting entity, the value
            ' stored under AttachToParent.Entityname.
            ofrm = New Gallanex.Common.Classes.frmSelectEntityAndSubItem(HostApplication, HostFramework, oPreferencesImpact, oPreferencesImpact.GetValue("AttachToParent.Entityname"))
            dlgRes = DialogResult.None
            dlgRes = ofrm.ShowDialog()

            ' The DialogResult is compared against MsgBoxResult members, and Ok and Abort have the
            ' same numeric values as DialogResult.OK and Abort. OK therefore attaches and Abort
            ' detaches, while Cancel or None go straight to Dispose.
            Select Case dlgRes
                Case MsgBoxResult.Ok
                    ' An empty parent entity name counts as no selection, and the form is disposed
                    ' before the early exit.
                    If ofrm.GetSelectedParentEntityName = String.Empty Then
                        MessageBox.Show("You must select at least one " & PreferencesTLP.GetValue("ACT.Entity.Group.Text") & ".", "Gallanex.UI.Impact.TaskList.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ofrm.Dispose()
                        Exit Sub
                    End If
                    ' The progress window again appears only for more than five selected rows.
                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v4: Attaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()

                    End If
                    Dim oldCursor As Cursor = Cursor.Current

                    Cursor.Current = Cursors.WaitCursor
                    For Each SelRow In usrGridEXActivities.GridExActivities.SelectedItems
                        If SelRow.RowType = RowType.Record Then

                            If Not oProgressBar Is Nothing Then
                                If oProgressBar.Visible Then
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If
                            End If

                            oActivity = Nothing

                            oActivity = SelRow.GetRow().DataRow.item("ACTActivity")

                            If Not oActivity Is Nothing Then

                                ' Writes the project link for this activity, using the selected
                                ' parent's ID converted to a string and the parent's name, in the
                                ' control's current EntityDataMode.
                                CustomSubEntityRelations.setProjectSubEntity(HostFramework, EntityDataMode, oActivity, ofrm.GetSelectedParentEntityID.ToString, ofrm.GetSelectedParentEntityName())
                            End If
                        End If
                    Next
                    If Not oProgressBar Is Nothing Then
                        oProgressBar.Close()
                    End If

                    Cursor.Current = oldCursor

                    RefreshTaskListPlus()

                ' An Abort result from the selection dialog takes this branch; it walks the same
                ' rows and removes each activity's project relation.
                Case MsgBoxResult.Abort
                    ' This detach pass shows the same progress rule, but labels the window as
                    ' unattaching.
                    If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                        oProgressBar = New frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v4: Unattaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()

                    End If
                    Dim oldCursor As Cursor = Cursor.Current

                    Cursor.Current = Cursors.WaitCursor
                    For Each SelRow In usrGridEXActivities.GridExActivities.SelectedItems
                        If SelRow.RowType = RowType.Record Then

                            If Not oProgressBar Is Nothing Then
                                If oProgressBar.Visible Then
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If
                            End If

                            oActivity = Nothing

                            oActivity = SelRow.GetRow().DataRow.item("ACTActivity")

                            If Not oActivity Is Nothing Then

                                ' This is the same removal call the unattach routine uses, also in
                                ' View mode.
                                CustomSubEntityRelations.DeleteRelationRow(HostFramework, GallanexEnumorators.EntityDataMode.View, oActivity)
                            End If
                        End If
                    Next
                    If Not oProgressBar Is Nothing Then
                        oProgressBar.Close()
                    End If

                    Cursor.Current = oldCursor

                    RefreshTaskListPlus()
            End Select
            ' The form is disposed after either branch and after a cancel.
            ofrm.Dispose()

        Catch ex As Exception
            ' Failures are logged under the name AttachToParent.
            LogError.Write(ex, "AttachToParent")
        End Try
    End Sub

#End Region

End Class
