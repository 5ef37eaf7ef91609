' Handles user actions on the generic sub-entity list grid of this user control. Double-clicks and
' column buttons open the current item for editing or create a new one, and sort and layout
' changes are persisted. Menu-style commands navigate from the selected row to its parent record
' or to attached contacts, companies, groups or opportunities. Most commands follow one pattern:
' check that the grid has a selection, resolve the current row to a sub-entity item through
' GetSubEntityItem, then show a message, open a single record, or build a lookup over the grid
' rows. Each handler catches its own exceptions and only writes them to LogError. The work relies
' on class members such as HostApplication, HostFramework, EntityManager, EntityName and
' RecordGUIDColumnKey.
#Region " Imports "

Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies

Imports Janus.Windows.GridEX


Imports Act.Shared
Imports Act.Shared.Extensions
Imports Act.Shared.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes

Imports DevComponents.DotNetBar
Imports Act.Framework.MutableEntities

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Local Declarations "

#End Region

#Region " Common Methods "

    ''' <summary>
    ''' Turns a double-click into either a new item or an edit of the current row; sender is used
    ''' late-bound, so it must be a GridEX at run time. A row without a data row does nothing, and
    ''' otherwise UpdateData commits pending grid edits before SubItemEdit runs, so the editor sees
    ''' the current values.
    ''' </summary>
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' No row at the current position is treated as a request to add a new item rather than
            ' edit one.
            If sender.GetRow(sender.row) Is Nothing Then
                SubItemNew()
                Exit Sub
            End If
            If sender.GetRow(sender.row).datarow Is Nothing Then Exit Sub
            CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()

            ' Prevent any clicking on sub-headings.
            If Not sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record Then
                ' Walks the current row upward until it lands on a record row, so a double-click
                ' on a group header edits the nearest record above it; the counter stops the walk
                ' after 10000 steps so the loop cannot run forever if no record row is reached.
                Dim i As Integer = 0
                Do While Not sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record
                    sender.Row -= 1
                    i += 1
                    If i = 10000 Then Exit Do
                Loop
            End If


            ' We NO LONGER USE a lookup record view. 
            ' You MUST have a fully custom modified entity definition for sub-entity!

            SubItemEdit()

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_DoubleClick")
        End Try

    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try

            ' A column button behaves exactly like a double-click, so the same new-or-edit rules
            ' apply; e is passed through, but the double-click handler never reads it.
            GridEX1_DoubleClick(sender, e)

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_ColumnButtonClick")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Before the grid switches to another layout, the outgoing layout is updated so the settings
    ''' changed in it are stored in that layout and not lost by the switch.
    ''' </summary>
    Private Sub GridEX_Files_CurrentLayoutChanging(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        If Not usrGridExGeneric.GridEX.CurrentLayout Is Nothing Then
            usrGridExGeneric.GridEX.CurrentLayout.Update()
        End If

    End Sub

    ''' <summary>
    ''' This handler and the five after it, down to GridEX_SizingColumn, do nothing when raised.
    ''' </summary>
    Private Sub GridEX_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_ColumnMoved(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    End Sub

    Private Sub GridEX_RegionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_SizingColumn(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.SizingColumnEventArgs)

    End Sub

    ''' <summary>
    ''' The Try block is empty, so a header click performs no action here; sort changes are handled
    ''' in GridEX1_SortKeysChanged.
    ''' </summary>
    Private Sub GridEX1_ColumnHeaderClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try


        Catch ex As Exception
            LogError.Write(ex, "GridEX1_ColumnHeaderClick")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Persists a new sort order. Without a host application, the grid layout itself is saved by
    ''' LayoutSaveGridEx. Inside the host, only the Company, Contact, Group and Opportunity tables
    ''' push the order through UpdateSortOrderACT, and any other host table name leaves the change
    ''' unsaved.
    ''' </summary>
    Private Sub GridEX1_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If HostApplication Is Nothing Then

                LayoutSaveGridEx()
            Else
                Select Case HostTableName
                    Case ACTTableName.Company, ACTTableName.Contact, ACTTableName.Group, ACTTableName.Opportunity
                        UpdateSortOrderACT()
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_SortKeysChanged")
        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Opens the parent record of the current sub-entity item in the sub-entity editor. The parent
    ''' is identified by two fields read by alias: ParentEntityID holds the GUID text and
    ''' ParentEntityName names the entity, which selects the entity manager used to load it. Both
    ''' must be non-empty; otherwise the user is told that the record has no parent.
    ''' </summary>
    Private Sub OpenParent()
        Try

            '-- Make sure something is selected --------------------------------------------

            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim strParentGuid As String = String.Empty
            Dim strParentName As String = String.Empty

            ' GetRow with no argument gives the grid's current row, so when several rows are
            ' selected, only the current one decides which item is used.
            Dim subEntityItem = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow)

            If subEntityItem Is Nothing Then Exit Sub

            ' Each field is read twice, once for the Nothing check and once for the value, because
            ' calling ToString on Nothing would throw.
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(subEntityItem) Is Nothing Then
                strParentGuid = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(subEntityItem).ToString()
            End If

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(subEntityItem) Is Nothing Then
                strParentName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(subEntityItem)
            End If

            ' Either missing value is enough to stop; for example, a stored GUID with an empty
            ' parent name still ends here.
            If strParentGuid = String.Empty Or strParentName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '-- Get the entity manager for the parent entity -------------------------------------

            Dim parentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, strParentName)

            '-- Get the parent item --------------------------------------------------------------

            Dim parentSubEntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(strParentGuid), parentEntityManager)

            '-- Edit the parent ----------------------------------------------------------

            If Not parentSubEntityItem Is Nothing Then
                ' A parent that is not found by its GUID is skipped silently, while GUID text that
                ' cannot be parsed makes New Guid throw above, and that exception is only logged
                ' by the Catch.
                CustomSubEntity.SubEntityItemEdit(HostFramework, EntityViewMode, EntityTabMode, parentSubEntityItem, Nothing, parentEntityManager)
            End If

            '----------------------------------------------------------------------------------
            ' End
            '----------------------------------------------------------------------------------

        Catch ex As Exception

            LogError.Write(ex, "OpenParent")

        End Try
    End Sub

    ''' <summary>
    ''' Builds a contact lookup from the grid rows linked to the current entity. For Company, Group
    ''' and Opportunity, the entity type is passed as a name; any other entity passes EntityManager
    ''' instead. The fifth argument is fixed at False, in the position where CreateLookupContacts
    ''' passes its selected-rows flag, so the user is never asked here.
    ''' </summary>
    Private Sub GoToContact()

        Try

            '-- Make sure something is selected -----------------------------------------------

            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '-- Lookup for contact(s) ---------------------------------------------------------

            Dim contactList As ContactList = Nothing

            ' ToUpper makes the match case-insensitive, so "Company" and "COMPANY" take the same
            ' branch.
            Select Case EntityName.ToUpper()
                Case "COMPANY"
                    contactList = CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, "COMPANY")
                Case "GROUP"
                    contactList = CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, "GROUP")
                Case "OPPORTUNITY"
                    contactList = CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, "OPPORTUNITY")
                Case Else
                    contactList = CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, EntityManager)
            End Select

            ' A Nothing list and an empty list end with the same message, whose entity word is
            ' read from the host preference ACT.Entity.Contact.Text so that it follows the label
            ' configured there.
            If contactList Is Nothing Then
                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If contactList.Count = 0 Then
                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

        Catch ex As Exception

            LogError.Write(ex, "GoToContact")

        End Try

    End Sub

    ''' <summary>
    ''' Navigates from the current row to its companies by count: none shows a message, exactly one
    ''' opens that company with ShowCompany, and two or more build a company lookup over the grid
    ''' instead. GetCompanies(Nothing) is called again for each check and for the value itself, so
    ''' each branch sees a fresh result.
    ''' </summary>
    Private Sub GoToCompany()

        Try

            '-- Make sure something is selected -----------------------------------------------

            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim subEntityItem = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow)

            If subEntityItem Is Nothing Then Exit Sub

            '-- Lookup for Company(s) -----------------------------------------------------

            If subEntityItem.GetCompanies(Nothing) IsNot Nothing Then

                ' For example, a count of 3 falls to Case Else and opens the lookup rather than a
                ' single company.
                Select Case subEntityItem.GetCompanies(Nothing).Count

                    Case 0
                        MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Company.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    Case 1
                        'View Company
                        ShowCompany(HostApplication, subEntityItem.GetCompanies(Nothing)(0))

                    Case Else
                        'Lookup Multi Companies
                        CustomSubEntity.CreateLookupGridExCustomEntityCompanies(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, EntityManager)
                        Exit Sub

                End Select

            Else

                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Company.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            End If

        Catch ex As Exception

            LogError.Write(ex, "GoToCompany")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Applies the same count-based branching as GoToCompany to the groups linked to the current
    ''' row: exactly one group opens through ShowGroup, and two or more build a lookup.
    ''' </summary>
    Private Sub GoToGroup()

        Try

            '-- Make sure something is selected -----------------------------------------------

            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim subEntityItem = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow)

            If subEntityItem Is Nothing Then Exit Sub

            '-- Lookup for Group(s) -----------------------------------------------------

            If subEntityItem.GetGroups(Nothing) IsNot Nothing Then

                Select Case subEntityItem.GetGroups(Nothing).Count

                    Case 0
                        MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    Case 1
                        'View Group
                        ShowGroup(HostApplication, subEntityItem.GetGroups(Nothing)(0))

                    Case Else
                        'Lookup Multi Groups
                        CustomSubEntity.CreateLookupGridExCustomEntityGroups(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, EntityManager)
                        Exit Sub

                End Select

            Else

                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            End If

        Catch ex As Exception

            LogError.Write(ex, "GoToGroup")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Applies the same count-based branching to the opportunities linked to the current row,
    ''' opening a single opportunity through ShowOpportunity.
    ''' </summary>
    Private Sub GoToOpportunity()

        Try


            '-- Make sure something is selected -----------------------------------------------

            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim subEntityItem = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow)

            If subEntityItem Is Nothing Then Exit Sub

            '-- Lookup for Opportunity(s) -----------------------------------------------------

            If subEntityItem.GetOpportunities(Nothing) IsNot Nothing Then

                Select Case subEntityItem.GetOpportunities(Nothing).Count

                    Case 0
                        MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    Case 1
                        'View Opportunity
                        ShowOpportunity(HostApplication, subEntityItem.GetOpportunities(Nothing)(0))

                    Case Else
                        'Lookup Multi Opportunities
                        CustomSubEntity.CreateLookupGridExCustomEntityGroups(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, EntityManager)
                        Exit Sub

                End Select

            Else

                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            End If

        Catch ex As Exception

            LogError.Write(ex, "GoToContact")

        End Try

    End Sub

    ''' <summary>
    ''' Passes the contacts that GetContactList gathers from the grid to the host's add-to-group
    ''' dialog; without a HostApplication, the call throws and the exception is only logged.
    ''' </summary>
    Private Sub AddContactToGroup()

        Try

            HostApplication.UIGroupManager.ShowAddContactsToGroup(GetContactList(usrGridExGeneric.GridEX))

        Catch ex As Exception

            LogError.Write(ex, "AddContactToGroup")

        End Try

    End Sub

    ''' <summary>
    ''' Works like AddContactToGroup, but opens the host's add-to-company dialog with the same
    ''' contact list.
    ''' </summary>
    Private Sub AddContactToCompany()
        Try

            HostApplication.UICompanyManager.ShowAddContactsToCompany(GetContactList(usrGridExGeneric.GridEX))

        Catch ex As Exception

            LogError.Write(ex, "AddContactToCompany")

        End Try
    End Sub

    ''' <summary>
    ''' Asks the user whether the contact lookup covers the selected rows or all rows, then builds
    ''' it through the same per-entity calls as GoToContact, with the answer passed as
    ''' doLookupSelectedRowsOnly. A selection is required even before the question is asked.
    ''' </summary>
    Private Sub CreateLookupContacts()

        Try

            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim doLookupSelectedRowsOnly As Boolean = False
            Dim lResult As DialogResult = Windows.Forms.DialogResult.None

            ' The prompt shows the selection count; with 4 rows selected, for example, it offers a
            ' lookup of "4 selected rows".
            lResult = MessageBox.Show("Create a lookup from the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString + " selected rows?                                   " + vbCr + vbCr + "Click 'YES' to lookup " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString + " selected rows only." + vbCr + vbCr + "Click 'NO' to lookup ALL rows.", "Lookup", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            ' Cancel returns before any lookup is built; Yes leaves doLookupSelectedRowsOnly
            ' False, and No sets it to True.
            If lResult = DialogResult.Cancel Then Exit Sub
            If lResult = DialogResult.No Then doLookupSelectedRowsOnly = True


            '-- Lookup for contact(s) ---------------------------------------------------------

            Dim contactList As ContactList = Nothing


            ' 1.) Lookups from General Form (No Status, go direct to ContactManager.ShowLookup
            ' Means lookup will apply to ALL ROWS, regardless of selection...
            ' 2.) Lookups from SubEntity Tabs (Has Status, go to ContactManager.ShowLookupEnhance 
            ' Means lookup will apply to SELECTED ROWS ONLY, regardless of selection...

            Dim nEntityName As String = EntityName.ToUpper()
            ' The branches differ only in the last argument: an entity type name for the three
            ' built-in record types, or EntityManager for any other entity.
            Select Case nEntityName
                Case "COMPANY"
                    contactList = CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, doLookupSelectedRowsOnly, False, RecordGUIDColumnKey, "COMPANY")
                Case "GROUP"
                    contactList = CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, doLookupSelectedRowsOnly, False, RecordGUIDColumnKey, "GROUP")
                Case "OPPORTUNITY"
                    contactList = CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, doLookupSelectedRowsOnly, False, RecordGUIDColumnKey, "OPPORTUNITY")
                Case Else
                    contactList = CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, doLookupSelectedRowsOnly, False, RecordGUIDColumnKey, EntityManager)
            End Select


            ' A Nothing result always produces the message, whether or not a host application is
            ' present.
            If contactList Is Nothing Then

                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            End If

            ' An empty list produces the message only when HostApplication is set; with no host,
            ' an empty result ends the method without any prompt.
            If Not HostApplication Is Nothing Then 'if this is a General Form, non-from Sub Entity Editor, then HostApplication is no null
                'only show message if NOT from General Form lookup without selection.
                If contactList.Count = 0 Then
                    MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

            End If

        Catch ex As Exception

            LogError.Write(ex, "CreateLookupContacts")

        End Try

    End Sub

#End Region

End Class
