' Links the rows selected in the grid to contacts, companies, groups, opportunities or a single
' parent entity, each chosen in a picker dialog. Every method follows the same sequence. It
' suspends host layout and ancillary contact field events and rejects an empty selection. It then
' shows a picker; the four list-type pickers get an extra Replace/Append combo box placed inside
' them. Finally it walks the selected rows, saves each changed entity at once and reloads the
' list. A progress form held in the shared oProgressBar field appears only for selections of more
' than five rows. Each Finally block closes it, puts the cursor back, releases the dialog and
' resumes layout and events, so the suspend calls are undone on every exit path.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Framework.Histories
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports ArrayH = Gallanex.Common.Classes.ArrayH
Imports System.Data.SqlClient
Imports Act.UI.Contacts
Imports System.Windows.Forms
Imports System.Drawing
Imports Act.Shared.Collections
Imports GridEXPrintDocument = Gallanex.Common.GridEx.GridEXPrintDocument
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data.LogicHandler
Imports Act.Framework.Activities
Imports Act.Framework.Utilities
Imports Gallanex.Common.Views.frmListOptions.enumoratorAttach
Imports DevExpress.Export
Imports DevExpress.Printing.ExportHelpers
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.WebService
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.GridEx
Imports Microsoft.Win32.TaskScheduler
Imports Gallanex.UI.Mail
Imports DevExpress.Utils
Imports System.Runtime.ExceptionServices
Imports Act.Framework.Preferences
Imports Janus.Windows.Ribbon
Imports DevExpress.XtraCharts.Native
Imports Act.Framework.CustomEntities.CustomEntityFieldDescriptor

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Member Variables"
    'These stay here

#End Region

#Region "Attach/Refile/Rename Report To Something"
    'These stay here because we need to integrate with the selected rows in the grid

#Region "Attach/Refile/Rename Report To Contact"
    ''' <summary>
    ''' Lets the user pick contacts and writes them onto each selected record row. History rows get
    ''' the picked contacts as their whole contact list. Other rows are custom subentities, whose
    ''' contacts are replaced or appended according to the combo box added to the picker.
    ''' </summary>
    Private Sub AttachToContacts()
        Dim ContactListToDisplay As ContactList
        Dim ToNameDescriptor As ContactFieldDescriptor
        Dim FromNameDescriptor As ContactFieldDescriptor
        Dim SortOrder As SortCriteria()
        Dim frm As ContactPickerDialog
        Dim oComboBox As ComboBox
        Dim oContact As Act.Framework.Contacts.Contact
        Dim oCursor As Cursor
        Dim oGridExSelectedItem As GridEXSelectedItem
        Dim oHistory As Act.Framework.Histories.History
        Dim oCustomSubEntity As CustomSubEntityGallanex

        Try
            ' Layout and ancillary contact field events stay suspended for the whole bulk update,
            ' so the many entity updates below run without them; the matching resume calls sit in
            ' Finally.
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            ' The count covers every selected item, not only records, so a selection made only of
            ' group rows passes this test and then updates nothing in the loop.
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ContactListToDisplay = Nothing
                ' The picker's contact list is sorted by last name, then first name, both
                ' ascending; ToNameDescriptor holds the last-name field and FromNameDescriptor the
                ' first-name field.
                ToNameDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
                FromNameDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
                SortOrder = New SortCriteria() { _
                  New SortCriteria(CType(ToNameDescriptor, PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending), _
                  New SortCriteria(CType(FromNameDescriptor, PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending)}
                ' ContactListToDisplay is always Nothing at this point, so that is what the dialog
                ' receives as its third argument; the full sorted contact list is the second.
                frm = New ContactPickerDialog(Me.HostApplication, HostFramework.Contacts.GetContacts(SortOrder), ContactListToDisplay)
                frm.SelectedContactRequired = True
                ' The generic title is used only when the RenameViewsSwitch preference equals the
                ' string TRUE; any other value, including an empty one, takes the contact label
                ' stored under ACT.Entity.Contact.Text.
                If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                    frm.Text = "Select Contacts"
                Else
                    frm.Text = "Select " & Preferences.GetValue("ACT.Entity.Contact.Text")
                End If

                'New code to Display combo Beside the dialig box
                'It also needs to have access to the selection Index.
                oComboBox = New Windows.Forms.ComboBox
                ' DropDownList stops the user typing free text, so SelectedIndex can only be 0
                ' (Replace) or 1 (Append), the two values the loop tests.
                oComboBox.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList
                ' The two items are added in the same order in both branches, so index 0 always
                ' means Replace and index 1 always means Append whatever the labels say.
                If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                    oComboBox.Items.Add("Replace contacts in selected rows")
                    oComboBox.Items.Add("Append contacts to selected rows")
                Else
                    oComboBox.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Contact.Text") & " in selected rows")
                    oComboBox.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Contact.Text") & " to selected rows")
                End If
                ' The combo box becomes a child of the picker at fixed coordinates, so it appears
                ' inside the dialog and is released with it when frm is disposed. Its
                ' SelectedIndex is still read after ShowDialog returns, while frm has not yet been
                ' disposed.
                frm.Controls.Add(oComboBox)
                oComboBox.Location = New System.Drawing.Point(341, 92)
                oComboBox.Size = New System.Drawing.Size(271, 21)
                ' Replace is preselected, so pressing OK without touching the combo box replaces
                ' the existing links.
                oComboBox.SelectedIndex = 0

                If frm.ShowDialog() = DialogResult.OK Then
                    ' An OK with no contacts chosen only shows a message; no row is changed and
                    ' the list is not reloaded.
                    If frm.SelectedContacts.Count = 0 Then
                        If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                            MessageBox.Show("You must select at least one contact.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Contact.Text") & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        ' Example: 6 selected items give a progress form with Maximum 6, while 5
                        ' or fewer show no progress form at all and only the wait cursor.
                        If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                            oProgressBar.Text = "Impact Suite: Attaching"
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        End If

                        ' The current cursor is saved before the wait cursor is set. It is
                        ' restored after the loop and again in Finally. If an exception occurs
                        ' before this line, oCursor is still Nothing, and Finally tests for that.
                        oCursor = System.Windows.Forms.Cursor.Current
                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        For Each oGridExSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                            ' Only record rows are updated and counted on the bar; other selected
                            ' row types are passed over. When group rows are part of the
                            ' selection, the bar therefore stops short of its Maximum.
                            If oGridExSelectedItem.RowType = RowType.Record Then
                                ' The progress form exists only for selections larger than five,
                                ' so it is tested for Nothing and visibility before each step.
                                If Not oProgressBar Is Nothing Then
                                    If oProgressBar.Visible Then
                                        oProgressBar.ProgressBar1.PerformStep()
                                    End If
                                End If

                                ' HostTableName decides how a grid row is turned into an entity:
                                ' history rows through GetHistory, every other table through
                                ' GetCustomSubEntity.
                                Select Case Me.HostTableName
                                    Case ACTData.ACTTableName.History
                                        'manage history entities
                                        oHistory = Me.GetHistory(oGridExSelectedItem.GetRow)
                                        ' The combo box choice is not read for history rows: the
                                        ' picked contacts always become the history's entire
                                        ' contact list, and Update saves it straight away.
                                        oHistory.ContactList = frm.SelectedContacts
                                        oHistory.Update()
                                    Case Else
                                        'otherwise manage custom subentities.
                                        oCustomSubEntity = GetCustomSubEntity(oGridExSelectedItem.GetRow)

                                        ' Rows for which no custom subentity is returned are
                                        ' skipped without saving, and the loop moves on.
                                        If oCustomSubEntity IsNot Nothing Then
                                            If oComboBox.SelectedIndex = 0 Then
                                                'if 0 then replace contacts in grid with the contacts on the grid.
                                                oCustomSubEntity.SetContacts(frm.SelectedContacts)
                                            Else
                                                'Improved Code to append users
                                                For Each oContact In frm.SelectedContacts
                                                    ' Append adds the picked contacts one at a time
                                                    ' through the shared helper, so contacts already
                                                    ' linked to the entity remain.
                                                    Gallanex.Common.Classes.CustomSubEntity.AddContactToEntity(HostFramework, oCustomSubEntity, oContact)
                                                Next
                                            End If
                                            ' Each row is saved as soon as it is changed. An
                                            ' exception part-way through therefore leaves the
                                            ' earlier rows saved and the later ones untouched.
                                            oCustomSubEntity.Update()
                                        End If
                                End Select
                            End If
                        Next

                        If Not oProgressBar Is Nothing Then
                            ' Closing here covers the normal path; Finally repeats the close only
                            ' if the form is still visible, which handles an exception raised
                            ' inside the loop.
                            oProgressBar.Close()
                        End If
                        System.Windows.Forms.Cursor.Current = oCursor
                        ' The list is reloaded only after every row has been processed, so the
                        ' grid shows the new links in one refresh.
                        Me.RefreshList()
                    End If
                End If
            End If

        Catch ex As Act.Framework.PermissionDeniedException
            ' Permission errors are shown to the user. Any other exception is only logged here,
            ' with no message and no reload, so rows saved before the failure may not yet appear
            ' changed in the grid.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachToContacts")
        Finally
            ' A form already closed on the normal path is no longer visible, so the Visible test
            ' keeps it from being closed a second time.
            If oProgressBar IsNot Nothing AndAlso oProgressBar.Visible Then
                oProgressBar.Close()
            End If
            If oCursor IsNot Nothing Then
                System.Windows.Forms.Cursor.Current = oCursor
            End If
            ' frm is Nothing when the selection was empty, because the picker is only created in
            ' the Else branch.
            If frm IsNot Nothing Then
                frm.Dispose()
            End If
            ' Pairs with the suspend calls made at the start of the method, and runs on every path.
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        End Try
    End Sub

#End Region

#Region "Attach/Refile/Rename Report To Company"

    ''' <summary>
    ''' Same flow as AttachToContacts, but for companies. The shared group/company picker is used in
    ''' company mode. The combo box decides whether each selected record row's custom subentity has
    ''' its companies replaced or appended, and each row is saved before the next.
    ''' </summary>
    Private Sub AttachToCompanies()
        Dim CompaniesListToDisplay As CompanyList = Nothing
        Dim frm As frmSelectGroupCompany
        Dim oComboBox As ComboBox
        Dim oCompany As Act.Framework.Companies.Company
        Dim oCustomSubEntity As CustomSubEntityGallanex
        Dim oGridExSelectedItem As GridEXSelectedItem
        Dim oCursor As Cursor
        Try
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' One picker class serves both groups and companies; SelectedEntityType switches
                ' it to companies, and SelectedCompanies starts as Nothing.
                frm = New frmSelectGroupCompany(HostFramework, Me.EntityName)
                frm.SelectedCompanies = CompaniesListToDisplay
                frm.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                'New code to Display combo Beside the dialig box
                'It also needs to have access to the selection Index.
                oComboBox = New Windows.Forms.ComboBox
                oComboBox.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList
                ' Both labels are built from the ACT.Entity.Company.Text preference, so the
                ' wording follows the renamed company label.
                oComboBox.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Company.Text") & " in selected rows")
                oComboBox.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Company.Text") & " to selected rows")

                frm.Controls.Add(oComboBox)
                ' In this picker the combo box sits near the top, at (95, 2), rather than at the
                ' contact picker's position.
                oComboBox.Location = New System.Drawing.Point(95, 2)
                oComboBox.Size = New System.Drawing.Size(271, 21)
                oComboBox.SelectedIndex = 0

                If frm.ShowDialog() = DialogResult.OK Then
                    ' An OK with no companies chosen shows a message and leaves every row
                    ' unchanged.
                    If frm.SelectedCompanies.Count = 0 Then
                        MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Company.Text") & ".", _
                          "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else

                        ' As in the other methods, the progress form appears only when more than
                        ' five items are selected.
                        If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                            oProgressBar.Text = "Impact Suite: Attaching"
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        End If

                        ' The saved cursor is put back after the loop and again in Finally;
                        ' oCursor stays Nothing if the method fails before this point.
                        oCursor = System.Windows.Forms.Cursor.Current
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        For Each oGridExSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                            If oGridExSelectedItem.RowType = RowType.Record Then
                                If Not oProgressBar Is Nothing Then
                                    If oProgressBar.Visible Then
                                        oProgressBar.ProgressBar1.PerformStep()
                                    End If
                                End If

                                If oGridExSelectedItem.RowType = RowType.Record Then
                                    oCustomSubEntity = GetCustomSubEntity(oGridExSelectedItem.GetRow)
                                    ' Index 0 replaces the row's companies with the picked list
                                    ' through SetCompanies; index 1 adds each picked company
                                    ' through AddCompanyToEntity.
                                    If oComboBox.SelectedIndex = 0 Then
                                        'if 0 then replace contacts in grid with the contacts on the grid.
                                        oCustomSubEntity.SetCompanies(frm.SelectedCompanies)
                                    Else
                                        'Improved Code to append users
                                        For Each oCompany In frm.SelectedCompanies
                                            Gallanex.Common.Classes.CustomSubEntity.AddCompanyToEntity(HostFramework, oCustomSubEntity, oCompany)
                                        Next
                                    End If
                                    ' Saved per row, so a failure stops the loop with every
                                    ' earlier row already updated.
                                    oCustomSubEntity.Update()

                                End If
                            End If
                        Next

                        If Not oProgressBar Is Nothing Then
                            oProgressBar.Close()
                        End If
                        System.Windows.Forms.Cursor.Current = oCursor
                        Me.RefreshList()
                    End If
                End If
            End If

        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachToCompanies")
            ' Unlike the contact version, this method also warns that some rows may not have been
            ' updated. It then reloads the grid so that rows saved before the failure show their
            ' new companies.
            MessageBox.Show("Not all selected rows could be updated. " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.RefreshList()
        Finally
            If oProgressBar IsNot Nothing AndAlso oProgressBar.Visible Then
                oProgressBar.Close()
            End If
            If oCursor IsNot Nothing Then
                System.Windows.Forms.Cursor.Current = oCursor
            End If
            ' frm stays Nothing when no rows were selected, so it is disposed only if the picker
            ' was created.
            If frm IsNot Nothing Then
                frm.Dispose()
            End If
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        End Try

    End Sub

#End Region

#Region "Attach/Refile/Rename Report To Group"

    ''' <summary>
    ''' Group version of the same flow. The shared group/company picker runs in group mode. The
    ''' combo box chooses between replacing each selected record row's groups and appending the
    ''' picked ones, and the row is saved before the next is processed.
    ''' </summary>
    Private Sub AttachToGroups()
        Dim GroupsListToDisplay As GroupList = Nothing
        Dim frm As frmSelectGroupCompany
        Dim oComboBox As ComboBox
        Dim oGroup As Act.Framework.Groups.Group
        Dim oCustomSubEntity As CustomSubEntityGallanex
        Dim oGridExSelectedItem As GridEXSelectedItem
        Dim oCursor As Cursor
        Try
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                frm = New frmSelectGroupCompany(HostFramework, Me.EntityName)
                frm.SelectedGroups = GroupsListToDisplay
                ' SelectedGroups starts as Nothing and SelectedEntityType switches the shared
                ' picker to groups; both are set before ShowDialog.
                frm.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups

                'New code to Display combo Beside the dialig box
                'It also needs to have access to the selection Index.
                oComboBox = New Windows.Forms.ComboBox
                oComboBox.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList
                oComboBox.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Group.Text") & " in selected rows")
                oComboBox.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Group.Text") & " to selected rows")

                frm.Controls.Add(oComboBox)
                oComboBox.Location = New System.Drawing.Point(95, 2)
                oComboBox.Size = New System.Drawing.Size(271, 21)
                oComboBox.SelectedIndex = 0

                If frm.ShowDialog() = DialogResult.OK Then
                    ' An OK with no groups chosen only shows a message; no row is touched.
                    If frm.SelectedGroups.Count = 0 Then
                        MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Group.Text") & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                            oProgressBar.Text = "Gallanex.UI.Impact.v12: Attaching"
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        End If

                        ' The cursor saved here is restored after the loop and again in Finally,
                        ' which tests it for Nothing first.
                        oCursor = System.Windows.Forms.Cursor.Current
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        For Each oGridExSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                            If oGridExSelectedItem.RowType = RowType.Record Then
                                If Not oProgressBar Is Nothing Then
                                    If oProgressBar.Visible Then
                                        oProgressBar.ProgressBar1.PerformStep()
                                    End If
                                End If

                                If oGridExSelectedItem.RowType = RowType.Record Then
                                    oCustomSubEntity = GetCustomSubEntity(oGridExSelectedItem.GetRow)
                                    ' Index 0 replaces the row's groups through SetGroups; index 1
                                    ' adds each picked group through AddGroupToEntity.
                                    If oComboBox.SelectedIndex = 0 Then
                                        'if 0 then replace contacts in grid with the contacts on the grid.
                                        oCustomSubEntity.SetGroups(frm.SelectedGroups)
                                    Else
                                        'Improved Code to append users
                                        For Each oGroup In frm.SelectedGroups
                                            Gallanex.Common.Classes.CustomSubEntity.AddGroupToEntity(HostFramework, oCustomSubEntity, oGroup)
                                        Next
                                    End If
                                    ' Each row is saved on its own, so an exception leaves earlier
                                    ' rows updated.
                                    oCustomSubEntity.Update()

                                End If
                            End If
                        Next

                        If Not oProgressBar Is Nothing Then
                            oProgressBar.Close()
                        End If
                        System.Windows.Forms.Cursor.Current = oCursor
                        Me.RefreshList()
                    End If
                End If
            End If

        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As System.Exception
            ' Failures are logged and the grid is reloaded so that rows saved before the failure
            ' are shown, but the user sees no message.
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachToGroups")
            Me.RefreshList()
        Finally
            If oProgressBar IsNot Nothing AndAlso oProgressBar.Visible Then
                oProgressBar.Close()
            End If
            If oCursor IsNot Nothing Then
                System.Windows.Forms.Cursor.Current = oCursor
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
            End If
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        End Try

    End Sub
#End Region

#Region "Attach/Refile/Rename Report To Opportunity"

    ''' <summary>
    ''' Opportunity version of the same flow, using frmSelectOpportunities. Each selected record
    ''' row's custom subentity has its opportunities replaced through SetOpportunities or appended
    ''' one by one, and is then saved.
    ''' </summary>
    Private Sub AttachToOpportunities()
        Dim OpportunitiesToDisplay As OpportunityList = Nothing
        Dim frm As frmSelectOpportunities
        Dim oComboBox As ComboBox
        Dim oOpportunity As Act.Framework.Opportunities.Opportunity
        Dim oCustomSubEntity As CustomSubEntityGallanex
        Dim oCursor As Cursor
        Dim oGridExSelectedItem As GridEXSelectedItem

        Try
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                frm = New frmSelectOpportunities(HostApplication, HostFramework)
                ' SelectedOpportuinities is used as spelled by the picker; it starts as Nothing
                ' and is read back after OK.
                frm.SelectedOpportuinities = OpportunitiesToDisplay

                'New code to Display combo Beside the dialig box
                'It also needs to have access to the selection Index.
                oComboBox = New Windows.Forms.ComboBox
                oComboBox.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList
                oComboBox.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Opportunity.Text") & " in selected rows")
                oComboBox.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Opportunity.Text") & " to selected rows")

                frm.Controls.Add(oComboBox)
                oComboBox.Location = New System.Drawing.Point(95, 2)
                oComboBox.Size = New System.Drawing.Size(271, 21)
                oComboBox.SelectedIndex = 0

                If frm.ShowDialog() = DialogResult.OK Then
                    ' An OK with no opportunities chosen shows a message and changes nothing.
                    If frm.SelectedOpportuinities.Count = 0 Then
                        MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Opportunity.Text") & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' The progress form appears only for more than five selected items; its
                        ' Maximum is the full selected count, including any non-record rows.
                        If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                            oProgressBar.Text = "Impact Suite: Attaching"
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        End If

                        oCursor = System.Windows.Forms.Cursor.Current
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        For Each oGridExSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                            If oGridExSelectedItem.RowType = RowType.Record Then
                                If Not oProgressBar Is Nothing Then
                                    If oProgressBar.Visible Then
                                        oProgressBar.ProgressBar1.PerformStep()
                                    End If
                                End If
                                If oGridExSelectedItem.RowType = RowType.Record Then
                                    oCustomSubEntity = GetCustomSubEntity(oGridExSelectedItem.GetRow)
                                    ' Index 0 replaces the row's opportunities with the picked
                                    ' list; index 1 appends each one through
                                    ' AddOpportunityToEntity.
                                    If oComboBox.SelectedIndex = 0 Then
                                        'if 0 then replace contacts in grid with the contacts on the grid.
                                        oCustomSubEntity.SetOpportunities(frm.SelectedOpportuinities)
                                    Else
                                        'Improved Code to append users
                                        For Each oOpportunity In frm.SelectedOpportuinities
                                            Gallanex.Common.Classes.CustomSubEntity.AddOpportunityToEntity(HostFramework, oCustomSubEntity, oOpportunity)
                                        Next
                                    End If
                                    ' Saved row by row, so an exception part-way leaves earlier
                                    ' rows changed.
                                    oCustomSubEntity.Update()

                                End If
                            End If
                        Next

                        If Not oProgressBar Is Nothing Then
                            oProgressBar.Close()
                        End If
                        System.Windows.Forms.Cursor.Current = oCursor
                        Me.RefreshList()
                    End If
                End If
            End If

        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As System.Exception
            ' Other errors are only logged here, with no message and no reload, so the grid can
            ' show old values for rows saved before the failure.
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachToOpportunities")
        Finally
            If oProgressBar IsNot Nothing AndAlso oProgressBar.Visible Then
                oProgressBar.Close()
            End If
            If oCursor IsNot Nothing Then
                System.Windows.Forms.Cursor.Current = oCursor
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
            End If
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        End Try

    End Sub
#End Region

#Region "Attach/Refile/Rename Report To Activities Thru Parent Entity"
    ''' <summary>
    ''' Points each selected record row at one parent entity chosen in a dialog. It writes the
    ''' parent's ID and name into the row's custom fields whose aliases are ParentEntityID and
    ''' ParentEntityName. There is no Replace/Append choice because each row holds a single parent.
    ''' </summary>
    Private Sub AttachToParent()
        'Opens a form to select the Item that we want to attach this to
        Try
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The AttachToParent.Entityname preference is passed to the dialog and, after a
                ' valid pick, overwritten with the chosen name, so the next call passes the last
                ' choice in. Using disposes the dialog on every exit, so Finally has no dispose
                ' step here.
                Using frm As New Gallanex.Common.Classes.frmSelectEntityAndSubItem(HostApplication, HostFramework, Preferences, Preferences.GetValue("AttachToParent.Entityname"), ApplicationMode)
                    If frm.ShowDialog(HostApplication) = DialogResult.OK Then
                        ' An empty parent name counts as no selection: a message is shown and no
                        ' row or preference is changed.
                        If frm.GetSelectedParentEntityName = String.Empty Then
                            MessageBox.Show("You must select at least one.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            Preferences.SetValue("AttachToParent.Entityname", frm.GetSelectedParentEntityName.ToString)
                            'Enter a loop with a progress bar
                            Dim oCursor As Cursor

                            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                                oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                                oProgressBar.Text = "Impact Suite: Attaching"
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If

                            oCursor = System.Windows.Forms.Cursor.Current
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            For Each oGridExSelectedItem As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                                If oGridExSelectedItem.RowType = RowType.Record Then
                                    If Not oProgressBar Is Nothing Then
                                        If oProgressBar.Visible Then
                                            oProgressBar.ProgressBar1.PerformStep()
                                        End If
                                    End If
                                    Dim oCustomSubEntity As CustomSubEntityGallanex
                                    ' The subentity is fetched before the inner RowType test,
                                    ' which always holds here because the outer test already
                                    ' passed.
                                    oCustomSubEntity = GetCustomSubEntity(oGridExSelectedItem.GetRow)
                                    If oGridExSelectedItem.RowType = RowType.Record Then
                                        ' The field descriptor is looked up by alias through
                                        ' EntityManager once per row. If the alias has no matching
                                        ' field, that value is skipped, but Update still runs for
                                        ' the row.
                                        Dim oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager)
                                        If oFieldDescriptor IsNot Nothing Then
                                            ' Both values are stored as strings: the parent ID
                                            ' through ToString here, and the name in the next
                                            ' block.
                                            oFieldDescriptor.SetValue(oCustomSubEntity, frm.GetSelectedParentEntityID.ToString)
                                        End If

                                        Dim oFieldDescriptor2 As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager)
                                        If oFieldDescriptor2 IsNot Nothing Then
                                            oFieldDescriptor2.SetValue(oCustomSubEntity, frm.GetSelectedParentEntityName.ToString)
                                        End If

                                        ' Each row is saved before the next is handled, so an
                                        ' exception leaves earlier rows pointing at the new
                                        ' parent.
                                        oCustomSubEntity.Update()
                                    End If
                                End If
                            Next
                            If Not oProgressBar Is Nothing Then
                                oProgressBar.Close()
                            End If
                            System.Windows.Forms.Cursor.Current = oCursor
                            ' The grid is reloaded after all rows are processed so that the new
                            ' parent values show.
                            Me.RefreshList()
                        End If
                    End If
                End Using
            End If

        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachToParent")
            ' After logging, the grid is reloaded so that rows saved before the failure show their
            ' new parent; no message is shown.
            Me.RefreshList()
        Finally
            If oProgressBar IsNot Nothing AndAlso oProgressBar.Visible Then
                oProgressBar.Close()
            End If
            ' Because the saved cursor is out of scope here, the cursor is reset to Default only
            ' if it is still the wait cursor set before the loop.
            If System.Windows.Forms.Cursor.Current Is Cursors.WaitCursor Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        End Try


    End Sub
#End Region

#End Region


End Class
