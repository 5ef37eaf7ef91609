' Lets the user attach the selected rows of a grid of custom sub-entity records to companies,
' groups or a parent record, and link or unlink activities to projects. Each attach method follows
' the same path: check for a selection, show a picker dialog, walk the grid's selected items, turn
' each record row into a custom sub-entity with GetCustomSubEntity, change it, save it with
' Update, then call RefreshList. A progress form held in the shared oProgressBar field appears
' only when more than five rows are selected. Finally blocks close that form and restore the
' cursor captured on entry. Permission errors are shown to the user; other errors go to
' LogError.Write.
Imports System.Windows.Forms
Imports Act
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports System.Data
Imports Gallanex.Common.Utilities
Imports System.Xml.Serialization

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Attach To Company/Group/Parent"

    ''' <summary>
    ''' Puts the companies chosen in frmSelectGroupCompany on every selected record row. A combo box
    ''' added to the dialog at run time picks the mode. Index 0 replaces the row's companies through
    ''' SetCompanies. Index 1 adds each chosen company through CustomSubEntity.AddCompanyToEntity.
    ''' Each row is saved before the loop moves on to the next one.
    ''' </summary>
    Private Sub AttachToCompanies()
        Dim f As frmSelectGroupCompany = Nothing
        ' The cursor is captured before anything changes, so both the success path and the Finally
        ' block can put it back.
        Dim oCursor As Cursor = Cursor.Current
        Try
            ' Exit Sub inside Try still runs Finally. At this point f is still Nothing, so nothing
            ' is disposed.
            If (usrGridExGeneric.GridEX.SelectedItems.Count = 0) Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim oSelectedCompanyList As CompanyList = Nothing

            f = New frmSelectGroupCompany(HostFramework, Me.EntityName)
            f.SelectedCompanies = oSelectedCompanyList
            f.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies

            ' The mode choice is built here and placed on the dialog at (95, 2), sized 271 by 21.
            ' If the "ACT.Entity.Company.Text" preference held "Company", the items would read
            ' "Replace Company in selected rows" and "Append Company to selected rows". Because it
            ' is added to f.Controls, it is disposed together with the dialog.
            Dim cbo As New System.Windows.Forms.ComboBox
            cbo.DropDownStyle = ComboBoxStyle.DropDownList
            cbo.Items.Add(String.Concat("Replace ", Me.Preferences.GetValue("ACT.Entity.Company.Text"), " in selected rows"))
            cbo.Items.Add(String.Concat("Append ", Me.Preferences.GetValue("ACT.Entity.Company.Text"), " to selected rows"))
            f.Controls.Add(cbo)
            cbo.Location = New System.Drawing.Point(95, 2)
            cbo.Size = New System.Drawing.Size(271, 21)
            ' DropDownList style blocks typed text, so SelectedIndex stays 0 or 1. Setting 0
            ' before ShowDialog makes Replace the default.
            cbo.SelectedIndex = 0

            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' OK with an empty selection stops here, before any row is touched.
                If f.SelectedCompanies.Count = 0 Then
                    MessageBox.Show(String.Concat("You must select at least one ", Me.Preferences.GetValue("ACT.Entity.Company.Text"), "."), "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' With 6 selected items the progress form is shown with Maximum 6; with 5 or fewer
                ' no new form is made. The PerformStep check below skips a form that is Nothing or
                ' no longer visible, such as one closed by an earlier run.
                If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                    oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.v5: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Cursor.Current = Cursors.WaitCursor

                ' Only Record rows are changed and stepped. Other selected row types, such as
                ' group headers, are passed over.
                For Each oSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                    If oSelectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                        If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then
                            oProgressBar.ProgressBar1.PerformStep()
                        End If

                        If oSelectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                            ' GetCustomSubEntity maps the grid row to the entity object that is
                            ' changed and saved below.
                            Dim oCustomSubEntity = GetCustomSubEntity(oSelectedItem.GetRow)

                            If cbo.SelectedIndex = 0 Then
                                oCustomSubEntity.SetCompanies(f.SelectedCompanies)
                            Else
                                For Each oCompany As Company In f.SelectedCompanies
                                    Classes.CustomSubEntity.AddCompanyToEntity(HostFramework, oCustomSubEntity, oCompany)
                                Next
                            End If

                            ' Each row is saved on its own. An exception on a later row leaves
                            ' earlier rows already updated, and control jumps to the catch,
                            ' which tells the user and refreshes the list.
                            oCustomSubEntity.Update()
                        End If
                    End If
                Next

                ' The form is closed here on success. The Finally block checks Visible, so it does
                ' not close it a second time.
                If Not oProgressBar Is Nothing Then
                    oProgressBar.Close()
                End If

                Cursor.Current = oCursor
                ' Reloads the grid so it shows the values just saved.
                RefreshList()
            End If

        Catch ePermission As PermissionDeniedException
            ' This Catch sits before the general one because VB uses the first Catch that matches.
            ' No refresh is done on this path.
            MessageBox.Show(ePermission.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "AttachToCompanies")
            ' Rows saved before the failure stay saved, so the message says not all rows were
            ' updated and the list is refreshed to show the mixed state.
            MessageBox.Show("Not all selected rows could be updated. " & ex.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            RefreshList()
        Finally
            ' Runs on every path, including the early Exit Sub lines. It closes a progress form
            ' still showing, restores the cursor and disposes the dialog along with the combo box
            ' on it.
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            Cursor.Current = oCursor
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as AttachToCompanies but for groups. SetGroups replaces, AddGroupToEntity appends
    ''' one group at a time, and labels come from "ACT.Entity.Group.Text". Its general Catch logs
    ''' and refreshes without showing a message.
    ''' </summary>
    Private Sub AttachToGroups()
        Dim f As frmSelectGroupCompany = Nothing
        Dim oCursor As Cursor = Cursor.Current
        Try
            If (usrGridExGeneric.GridEX.SelectedItems.Count = 0) Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim oSelectedGroupList As GroupList = Nothing

            f = New frmSelectGroupCompany(HostFramework, Me.EntityName)
            f.SelectedGroups = oSelectedGroupList
            f.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups

            Dim cbo As New System.Windows.Forms.ComboBox
            cbo.DropDownStyle = ComboBoxStyle.DropDownList
            cbo.Items.Add(String.Concat("Replace ", Me.Preferences.GetValue("ACT.Entity.Group.Text"), " in selected rows"))
            cbo.Items.Add(String.Concat("Append ", Me.Preferences.GetValue("ACT.Entity.Group.Text"), " to selected rows"))
            f.Controls.Add(cbo)
            cbo.Location = New System.Drawing.Point(95, 2)
            cbo.Size = New System.Drawing.Size(271, 21)
            cbo.SelectedIndex = 0

            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                If f.SelectedGroups.Count = 0 Then
                    MessageBox.Show(String.Concat("You must select at least one ", Me.Preferences.GetValue("ACT.Entity.Group.Text"), "."), "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                    oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.v5: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Cursor.Current = Cursors.WaitCursor

                For Each oSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                    If oSelectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                        If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then
                            oProgressBar.ProgressBar1.PerformStep()
                        End If

                        If oSelectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                            Dim oCustomSubEntity = GetCustomSubEntity(oSelectedItem.GetRow)

                            ' Index 0 is Replace and index 1 is Append, in the order the items
                            ' were added above.
                            If cbo.SelectedIndex = 0 Then
                                oCustomSubEntity.SetGroups(f.SelectedGroups)
                            Else
                                For Each oGroup As Group In f.SelectedGroups
                                    Classes.CustomSubEntity.AddGroupToEntity(HostFramework, oCustomSubEntity, oGroup)
                                Next
                            End If

                            ' A failure here leaves the earlier rows saved and jumps to the Catch,
                            ' which refreshes the list.
                            oCustomSubEntity.Update()
                        End If
                    End If
                Next

                If Not oProgressBar Is Nothing Then
                    oProgressBar.Close()
                End If

                Cursor.Current = oCursor
                RefreshList()
            End If

        Catch ePermission As PermissionDeniedException
            MessageBox.Show(ePermission.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "AttachToGroups")
            RefreshList()
        Finally
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            Cursor.Current = oCursor
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Asks frmSelectEntityAndSubItem for one parent record, starting from the entity name saved in
    ''' the "AttachToParent.Entityname" preference. It then writes the parent's ID and name into the
    ''' fields aliased "ParentEntityID" and "ParentEntityName" on each selected record row.
    ''' </summary>
    Private Sub AttachToParent()
        Dim f As frmSelectEntityAndSubItem = Nothing
        Dim oCursor As Cursor = Cursor.Current
        Try
            If (usrGridExGeneric.GridEX.SelectedItems.Count = 0) Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            f = New frmSelectEntityAndSubItem(HostApplication, HostFramework, Preferences, Preferences.GetValue("AttachToParent.Entityname"))
            ' The dialog is shown with HostApplication as its owner window.
            If f.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                ' An empty parent name counts as nothing chosen, even after OK.
                If f.GetSelectedParentEntityName = String.Empty Then
                    MessageBox.Show("You must select at least one.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' The preference is stored before any row changes, so the next call opens on this
                ' entity even if an update below fails.
                Preferences.SetValue("AttachToParent.Entityname", f.GetSelectedParentEntityName.ToString)

                If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                    oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                    oProgressBar.Text = "Gallanex.UI.Impact.v5: Attaching"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                Cursor.Current = Cursors.WaitCursor

                For Each oSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                    If oSelectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                        If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then
                            oProgressBar.ProgressBar1.PerformStep()
                        End If

                        Dim oCustomSubEntity = GetCustomSubEntity(oSelectedItem.GetRow)

                        If oSelectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                            ' Descriptors are looked up by alias through EntityManager for each
                            ' row. If an alias is not found, that field is left as it is, but
                            ' Update is still called.
                            Dim oFieldDescriptor As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager)
                            If Not oFieldDescriptor Is Nothing Then
                                ' The ID and name are both written as strings through ToString.
                                oFieldDescriptor.SetValue(oCustomSubEntity, f.GetSelectedParentEntityID.ToString)
                            End If

                            Dim oFieldDescriptor_DisplayField As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager)
                            If Not oFieldDescriptor_DisplayField Is Nothing Then
                                oFieldDescriptor_DisplayField.SetValue(oCustomSubEntity, f.GetSelectedParentEntityName.ToString)
                            End If

                            oCustomSubEntity.Update()
                        End If
                    End If
                Next

                If Not oProgressBar Is Nothing Then
                    oProgressBar.Close()
                End If

                Cursor.Current = oCursor
                RefreshList()
            End If

        Catch ePermission As PermissionDeniedException
            MessageBox.Show(ePermission.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "AttachToParent")
            RefreshList()
        Finally
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            Cursor.Current = oCursor
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

#End Region

#Region "Attach To Project"

    ''' <summary>
    ''' Acts only when the preference named after the current database plus
    ''' ".ActivityTracking.Switch" equals "TRUE"; for a database named "Sales" the key is
    ''' "Sales.ActivityTracking.Switch". It reads the grid's current row through GetRow with no
    ''' argument, not the loop over selected items, so only one activity reaches
    ''' TrackActivityIntoProject together with EntityDataMode and EntityManagerProject.
    ''' </summary>
    Friend Sub AttachToActivityProject()
        Try
            If (Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0) Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.TaskList.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                    Dim oMyActivity As Act.Framework.Activities.Activity = Nothing
                    oMyActivity = GetActivity(Me.usrGridExGeneric.GridEX.GetRow)

                    CustomSubEntityRelations.TrackActivityIntoProject(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, oMyActivity, Me.EntityManagerProject, Me.Preferences)

                End If
            End If
        Catch ex As Exception
            ' Failures are only logged. The user sees no message and the list is not refreshed.
            LogError.Write(ex, "AttachToActivityProject")
        End Try

    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, removes the project relation for the activity behind each
    ''' selected record row, using DeleteRelationRow with the UnAttach mode. Nothing happens when
    ''' EntityManagerProject is Nothing.
    ''' </summary>
    Friend Sub AttachToProjectUnattach()
        Try
            If (Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0) Then
                MessageBox.Show("Please select a single appointment from the schedule.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Not EntityManagerProject Is Nothing Then

                Dim oMessageText As String = "Unattach this activity?"
                ' The count covers every selected item, not just record rows. With 3 selected the
                ' text becomes "Unattach these 3 activities?".
                If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 1 Then
                    oMessageText = String.Concat("Unattach these ", Me.usrGridExGeneric.GridEX.SelectedItems.Count.ToString, " activities?")
                End If

                ' Button2 (No) is the default, so pressing Enter does not unattach. The
                ' DialogResult is held as an Integer and compared with Yes.
                Dim iMessageBoxResult As Integer = MessageBox.Show(oMessageText, "Impact - Task List Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If iMessageBoxResult = Windows.Forms.DialogResult.Yes Then

                    If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.TaskList.v5: Attaching"
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If

                    ' The cursor is captured only on the confirmed path, just before the wait
                    ' cursor is set.
                    Dim oCursor As Cursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor

                    For Each oSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If oSelectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then
                                oProgressBar.ProgressBar1.PerformStep()
                            End If

                            Dim oActivity As Act.Framework.Activities.Activity = Nothing
                            oActivity = GetActivity(oSelectedItem.GetRow)

                            ' Rows for which GetActivity returns Nothing are skipped without
                            ' error.
                            If Not oActivity Is Nothing Then
                                CustomSubEntityRelations.DeleteRelationRow(Me.HostFramework, GallanexEnumorators.EntityDataMode.UnAttach, oActivity)
                            End If

                        End If
                    Next

                    If Not oProgressBar Is Nothing Then
                        oProgressBar.Close()
                    End If

                    ' The list is reloaded before the cursor is restored, so the wait cursor stays
                    ' up during the reload.
                    RefreshList()

                    Cursor.Current = oCursor


                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "AttachToProjectUnattach")
        Finally
            ' Closes a progress form left open when an exception stopped the loop early.
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
        End Try
    End Sub


#End Region


End Class
