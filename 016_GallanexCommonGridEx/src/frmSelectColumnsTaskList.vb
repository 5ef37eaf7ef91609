' Lets the user choose which columns of a GridEX grid are shown and in what order, and edit
' calendar display preferences. PopulateListsSQL adds columns from related entities to the grid,
' decides which columns may be offered, and splits the offered ones into a visible list and an
' available list. FillAvailableList and FillVisibleList bind those lists to the two list boxes.
' The add, remove and move buttons shift column objects between the lists. SaveSelectedFields
' writes the preferences and applies the lists back onto the grid's columns. GridEx, HostFramework
' and ProjectEntityName must be set before the populate methods run.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Janus.Windows.UI

''' <summary>
''' Both field lists hold the same GridEXColumn objects that are read from the grid's root table.
''' Setting Visible or Position on a list entry therefore changes the grid's own column.
''' </summary>
Public Class frmSelectColumnsTaskList
    Inherits Form

    Private HostApplication As ActApplication
    ''' <summary>
    ''' Used by every lookup of custom entities, contacts and field descriptors. If it is Nothing,
    ''' those lookups throw, and the error is only logged by the caller's Catch block.
    ''' </summary>
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Columns that are hidden but may be added. FillAvailableList keeps this list sorted.
    ''' SaveSelectedFields hides each column in it.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Columns to show, in display order. SaveSelectedFields gives them Position 0, 1, 2 and so on
    ''' in this list's order, so moving an entry up or down here reorders the grid.
    ''' </summary>
    Private mVisibleFields As ArrayList
    ''' <summary>
    ''' When this is Nothing, the contact sort-order combo is never filled and SaveSelectedFields
    ''' writes no preferences. It still applies column visibility.
    ''' </summary>
    Private PreferencesCVP As Preferences_Calendar
    Private mAvailableFieldsContacts As ArrayList
    Public AssemblyInfo As AssemblyInfo
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The grid being configured. PopulateEntities reads RootTable.Tag from it, and
    ''' PopulateListsSQL adds columns to RootTable and reads them back, so this must be assigned
    ''' first.
    ''' </summary>
    Public Property GridEx As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Name of the parent custom entity. PopulateListsSQL upper-cases it for prefix and filter
    ''' tests, so it must hold a string. An empty value makes the prefix test match keys that start
    ''' with a single space.
    ''' </summary>
    Private Property ProjectEntityName As String

#End Region

    ''' <summary>
    ''' Passes straight through to the options panel. A caller can open the form with the extra
    ''' options already shown or hidden.
    ''' </summary>
    Public Property pnlOptionsVisible As Boolean
        Get
            Return pnlOptions.Visible
        End Get
        Set(value As Boolean)
            pnlOptions.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Lets a caller hide the button that toggles the options panel, for example when the panel
    ''' should stay fixed.
    ''' </summary>
    Public Property btnOptionsVisible As Boolean
        Get
            Return uiBtnMoreOptions.Visible
        End Get
        Set(value As Boolean)
            uiBtnMoreOptions.Visible = value
        End Set
    End Property


    ''' <summary>
    ''' Fills the parent-entity combo with a "(none)" entry followed by one entry for each custom
    ''' sub-entity. It preselects the entry named by the text before the first "|" in RootTable.Tag.
    ''' For a Tag of "Projects|rest", the prefix is "Projects". If the Tag has no "|", IndexOf
    ''' returns -1, Substring(0, -1) throws, and the error is logged.
    ''' </summary>
    Private Sub PopulateEntities()
        Try
            UiCboDisplayParent.Items.Clear()
            ' "(none)" carries an empty value and sits at index 0. The counter in the match loop
            ' depends on the items staying in the order they were added.
            UiCboDisplayParent.Items.Add(New ObjectNamed("", "(none)"))

            For Each ced As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()
                UiCboDisplayParent.Items.Add(New ObjectNamed(ced.Name, ced.DisplayName))
            Next

            ' Each ObjectNamed shows its Name, the display name, while its Value holds the entity
            ' name that is compared with the Tag prefix.
            UiCboDisplayParent.DisplayMember = "Name"
            UiCboDisplayParent.DataMember = "Value"

            If Not Me.GridEx.RootTable.Tag Is Nothing Then
                ' For Each gives no position, so i counts every item, matched or not, to recover
                ' the index for SelectedIndex.
                Dim i As Integer = 0
                For Each Item As Janus.Windows.EditControls.UIComboBoxItem In UiCboDisplayParent.Items
                    If CType(Item.Value, ObjectNamed).Value = Me.GridEx.RootTable.Tag.ToString.Substring(0, Me.GridEx.RootTable.Tag.ToString.IndexOf("|")) Then
                        ' An empty prefix, as in a Tag that starts with "|", would match the
                        ' "(none)" entry. This test skips it, so nothing is selected and the
                        ' checkbox and combo keep their current Enabled state.
                        If Me.GridEx.RootTable.Tag.ToString.Substring(0, Me.GridEx.RootTable.Tag.ToString.IndexOf("|")) <> String.Empty Then
                            UiCboDisplayParent.SelectedIndex = i
                            chkShowParent.Enabled = True
                            UiCboDisplayParent.Enabled = True
                            Exit For
                        End If

                    End If
                    i = i + 1
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both field lists from the grid. It fills the sort-order choices, adds columns for
    ''' each checked related entity, and flags which columns may be offered. It then files each
    ''' offered column as visible or available in grid position order. Both lists are replaced on
    ''' each run, so list moves not yet applied by SaveSelectedFields are lost. The checkbox
    ''' handlers therefore save first.
    ''' </summary>
    Sub PopulateListsSQL()
        Try

            ' The contact sort-order choices are filled only when calendar preferences are
            ' present, and only once so that reruns keep the list and its selection.
            If Not PreferencesCVP Is Nothing AndAlso cmbContactsSortOrder.Items.Count = 0 Then
                For Each cfd As ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors

                    ' Each entry keeps the whole ContactFieldDescriptor as its value and the
                    ' display name as its label. SaveSelectedFields stores only the label.
                    Dim ofs = New ObjectNamed(cfd, cfd.DisplayName)
                    cmbContactsSortOrder.Items.Add(ofs)

                Next

                ' Sorting orders the choices alphabetically by displayed name, not in descriptor
                ' order.
                cmbContactsSortOrder.Sorted = True
                cmbContactsSortOrder.ValueMember = "Value"
                cmbContactsSortOrder.DisplayMember = "Name"
            End If

            ' New lists on each run keep columns from an earlier run from being added twice.
            mAvailableFields = New ArrayList
            mAvailableFieldsContacts = New ArrayList
            mVisibleFields = New ArrayList

            'Tell the list box items are being displayed as Caption rather than Text
            lbAvail.DisplayMember = "Caption"
            lbVisible.DisplayMember = "Caption"

            ' Columns of the extended activity sub-entity are added whenever its entity manager
            ' exists, whatever the checkboxes say.
            Dim cesm As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim ced As CustomEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)

            If Not cesm Is Nothing Then
                Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, cesm, False, False)
            End If

            ' Each checked related entity contributes its own columns to the grid. Those columns
            ' then flow through the two passes below like any other column.
            If chkShowContact.Checked Then
                Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, True)
            End If

            If chkShowCompany.Checked Then
                Gallanex.Common.Classes.Companies.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False)
            End If

            If chkShowGroup.Checked Then
                Gallanex.Common.Classes.Groups.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False)
            End If

            If chkShowOpps.Checked Then
                Gallanex.Common.Classes.Opportunities.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False)
            End If

            If chkShowHistory.Checked Then
                Gallanex.Common.Classes.Histories.AddColumnsFromDescriptors(HostFramework, Me.GridEx, False)
            End If


            ' Parent columns come from the entity named by ProjectEntityName. Nothing is added
            ' when no manager is found for that name.
            If chkShowParent.Checked Then

                Dim ced2 As CustomEntityDescriptor = Nothing
                ced2 = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.ProjectEntityName)
                Dim cesm2 As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Me.ProjectEntityName)
                If Not cesm2 Is Nothing Then
                    Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, cesm2, False, True)
                End If
            End If


            ' First pass: sets ShowInFieldChooser for each column. Only columns with that flag
            ' reach either list in the second pass. The rules go by key prefix. For example, a
            ' hidden "COMPANY Name" column is dropped while chkShowCompany is off, and is offered
            ' once it is checked.
            For Each col As GridEXColumn In Me.GridEx.RootTable.Columns
                ' This default is the final value for keys that contain a dot, because the prefix
                ' rules below are skipped for them.
                col.ShowInFieldChooser = col.Visible

                If col.Key.ToString.IndexOf(".") = -1 Then

                    If col.Key.StartsWith("CONTACT ") Then
                        If chkShowContact.Checked = True Then
                            col.ShowInFieldChooser = True
                        Else
                            col.ShowInFieldChooser = col.Visible
                        End If
                    ElseIf col.Key.StartsWith("COMPANY ") Then
                        If chkShowCompany.Checked = True Then
                            col.ShowInFieldChooser = True
                        Else
                            col.ShowInFieldChooser = col.Visible
                        End If
                    ElseIf col.Key.StartsWith("GROUP ") Then
                        If chkShowGroup.Checked = True Then
                            col.ShowInFieldChooser = True
                        Else
                            col.ShowInFieldChooser = col.Visible
                        End If
                    ElseIf col.Key.StartsWith("OPPORTUNITY ") Then
                        If chkShowOpps.Checked = True Then
                            col.ShowInFieldChooser = True
                        Else
                            col.ShowInFieldChooser = col.Visible
                        End If
                    ElseIf col.Key.StartsWith("HISTORY ") Then
                        If chkShowHistory.Checked = True Then
                            col.ShowInFieldChooser = True
                        Else
                            col.ShowInFieldChooser = col.Visible
                        End If
                    ElseIf col.Key.StartsWith("TBL_ACTIVITY ") Or col.Key.StartsWith("ACTIVITY ") Then
                        col.ShowInFieldChooser = True

                    ElseIf col.Key.StartsWith("TOOLKITEXTENDED_ACTIVITY ") Or col.Key.StartsWith("TOOLKITEXTENDED_ACTV ") Then
                        Select Case col.Key
                            Case "TOOLKITEXTENDED_ACTIVITY Record Creator", _
                                 "TOOLKITEXTENDED_ACTIVITY Last Edited By", _
                                 "TOOLKITEXTENDED_ACTIVITY Record Manager", _
                                 "TOOLKITEXTENDED_ACTIVITY Private", _
                                 "TOOLKITEXTENDED_ACTIVITY Completed", _
                                 "TOOLKITEXTENDED_ACTIVITY Edit Date", _
                                 "TOOLKITEXTENDED_ACTIVITY ParentEntityName", _
                                 "TOOLKITEXTENDED_ACTIVITY Create Date", _
                                 "TOOLKITEXTENDED_ACTIVITY ChildEntityID", _
                                 "TOOLKITEXTENDED_ACTIVITY ChildEntityName", _
                                 "TOOLKITEXTENDED_ACTIVITY ParentEntityID"

                                col.ShowInFieldChooser = False

                            Case "TOOLKITEXTENDED_ACTIVITY ColorInList"
                                col.ShowInFieldChooser = True
                                ' The new caption only shows when the lists display captions. When
                                ' any related-entity checkbox is on, the lists show DataMember
                                ' instead.
                                col.Caption = "Color Category"

                            Case "TOOLKITEXTENDED_ACTIVITY PositionInList"
                                col.ShowInFieldChooser = True
                                col.Caption = "Position"

                            Case Else
                                col.ShowInFieldChooser = True

                        End Select

                    ElseIf col.Key.ToString.ToUpper.StartsWith(Me.ProjectEntityName.ToString.ToUpper & " ") Then
                        If Me.chkShowParent.Checked Then
                            col.ShowInFieldChooser = True
                        Else
                            col.ShowInFieldChooser = col.Visible

                        End If

                    Else
                        ' A key with no known prefix is offered only if it is already visible.
                        col.ShowInFieldChooser = col.Visible
                    End If

                End If

            Next

            ' Second pass: walks columns by display position, not collection order, so
            ' mVisibleFields starts in the grid's current on-screen order.
            For i As Integer = 0 To Me.GridEx.RootTable.Columns.Count - 1
                Dim Column As GridEXColumn = Me.GridEx.RootTable.Columns.GetColumnInPosition(i)
                If Column.ShowInFieldChooser Then
                    ' Visible columns always go to the visible list. The exclusion tests below
                    ' apply only to hidden ones.
                    If Column.Visible Then
                        mVisibleFields.Add(Column)
                    Else
                        ' The exclusion tests run only while some related-entity checkbox is on.
                        ' With all of them off, every hidden offered column goes straight into the
                        ' available list.
                        If chkShowContact.Checked Or chkShowCompany.Checked Or chkShowGroup.Checked Or chkShowParent.Checked Or chkShowOpps.Checked Or chkShowHistory.Checked Then
                            Dim addCol As Boolean
                            addCol = True
                            ' AT-1669 remove ugly nasty columns that are not needed and confuses users
                            If Column.DataMember.ToUpper.Contains((" " & "PRIVATE").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains((" " & "ParentEntityID").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains((" " & "ParentEntityName").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains((" " & "ChildEntityName").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains((" " & "ChildEntityID").ToUpper) Then
                                addCol = False
                            End If

                            ' The test is skipped for an empty name. Otherwise the pattern would
                            ' shrink to " ID" and drop every column whose data member contains
                            ' that text. For "Project", the pattern is "PROJECT PROJECTID".
                            If ProjectEntityName.ToUpper <> String.Empty Then
                                If Column.DataMember.ToUpper.Contains((ProjectEntityName.ToUpper & " " & ProjectEntityName.ToUpper & "ID").ToUpper) Then
                                    addCol = False
                                End If
                            End If


                            ' These patterns start with "ACTIVITY ", so they also match data
                            ' members prefixed "TBL_ACTIVITY " or "TOOLKITEXTENDED_ACTIVITY ". For
                            ' example, "TBL_ACTIVITY RecurDay" contains "ACTIVITY RECURDAY".
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "PriorityId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "AssociatedWith").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "AccessorActivityId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "AccessorId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "AccessorName").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "ActivityId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "ActivitySeriesAppliedId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "AlarmClearedDates").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "Attachment").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "CalendarAccessLevel").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "ClearedDates").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "CoreFieldsChanged").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "CurrentStateCompanies").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "CurrentStateGroups").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "DataExchangeCreateDate").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "DataExchangeEditDate").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "DeletedDates").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "EmailBody").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "EmailSubject").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "ExistsInDB").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "ExternalId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "GCMembershipChanged").ToUpper) Then
                                addCol = False
                            End If

                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "HiddenContactCount").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "InsertSeparateActivityPerContact").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "InvitationFieldsChanged").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsAlarmCleared").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsClearedWithHistory").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsDirty").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsEvent").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsFirstOccurrence").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsInvitationAcknowledged").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsLoggedUserAParticipant").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsLoggedUserOnlyParticipant").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsLoggedUserOrganizer").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsLoggedUsersInstance").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsOrganizersInstance").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "IsRecurEndless").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "MasterActivityId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "NewlyAddedUsers").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "NonCoreDirtyFieldCount").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "OrganizeUserId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "PreEditAlarmCleared").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "PreEditOccurEndTime").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "PreEditOccurTime").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "PreEditRecurSpec").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "PreEditScheduledWithContactId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "PreEditStartTime").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "PrioritySortId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurChangeOption").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurDay").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurDayType").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurEndDate").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurFreq").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurModifier").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurMonth").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurPeriod").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurSourceActivityId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "RecurSpec").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "ScheduleFieldsChanged").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "SourceId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "StatusExceptions").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "TypeId").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "UniversalOccurenceDateChanged").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "UniversalOccurrenceDate").ToUpper) Then
                                addCol = False
                            End If
                            If Column.DataMember.ToUpper.Contains(("ACTIVITY" & " " & "UpdateLinkedActivities").ToUpper) Then
                                addCol = False
                            End If


                            ' Every test runs, and any single match clears addCol, so a column is
                            ' kept only when none of the patterns occur in its data member.
                            If addCol = True Then mAvailableFields.Add(Column)
                        Else
                            mAvailableFields.Add(Column)
                        End If
                    End If
                End If
            Next i

            ' The lists are bound only after both are fully built. The available list is sorted
            ' during binding.
            FillAvailableList()
            FillVisibleList()
        Catch ex As Exception
            LogError.Write(ex, "PopulateListsSQL")
        End Try
    End Sub

    ''' <summary>
    ''' Enables each group of icon preview buttons to follow its checkbox. A group is disabled while
    ''' its checkbox is cleared.
    ''' </summary>
    Private Sub SetIcons()

        Try
            picbtnMeeting.Enabled = UiChkIconTypes.Checked
            picbtnCall.Enabled = UiChkIconTypes.Checked
            picbtnToDo.Enabled = UiChkIconTypes.Checked
            picbtnGreen.Enabled = UiChkIconInvitations.Checked
            picbtnOrange.Enabled = UiChkIconInvitations.Checked
            picbtnRed.Enabled = UiChkIconInvitations.Checked
            picbtnNotes.Enabled = UiChkIconSecondary.Checked
            picbtnRecurring.Enabled = UiChkIconSecondary.Checked
            picbtnAlarmed.Enabled = UiChkIconSecondary.Checked

            picbtnActivitySeries.Enabled = UiChkIconActivitySeries.Checked

            picbtnProject.Enabled = UiChkIconProjectTotals.Checked
        Catch ex As Exception
            LogError.Write(ex, "SetIcons")
        End Try

    End Sub

    ''' <summary>
    ''' Passing refresh as False allows several additions before one rebind. With True, the list is
    ''' re-sorted and rebound at once.
    ''' </summary>
    Private Sub AddAvailableField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        mAvailableFields.Add(column)
        If refresh Then
            FillAvailableList()
        End If
    End Sub

    ''' <summary>
    ''' Re-sorts mAvailableFields and rebinds it. DataSource is cleared first so that assigning the
    ''' same ArrayList again makes the list box rebuild its items from the list's current contents.
    ''' </summary>
    Private Sub FillAvailableList()
        Try
            lbAvail.DataSource = Nothing
            If Not mAvailableFields Is Nothing Then
                ' The comparer uses invariant-culture string sort, so the order does not depend on
                ' the user's locale. Hyphens and apostrophes sort before letters and digits.
                Dim sort As New Sorting.ColumnKeySort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
                mAvailableFields.Sort(sort)
                lbAvail.DataSource = mAvailableFields
                ' With a related-entity checkbox on, entries show their prefixed data member, such
                ' as "COMPANY Name". Otherwise they show the caption.
                If chkShowContact.Checked Or chkShowCompany.Checked Or chkShowGroup.Checked Or chkShowParent.Checked Or chkShowOpps.Checked Or chkShowHistory.Checked Then
                    lbAvail.DisplayMember = "DataMember"
                Else
                    lbAvail.DisplayMember = "Caption"
                End If
            End If

            ' The first item is selected after each rebind, and Add is enabled only when there is
            ' something to add.
            If lbAvail.Items.Count > 0 Then
                lbAvail.SelectedIndex = 0
                uiBtnAdd.Enabled = True
            Else
                uiBtnAdd.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsTaskList:FillAvailableList")
        End Try
    End Sub

    ''' <summary>
    ''' Appends to the end, so a newly added column becomes the last visible one in the grid once
    ''' saved.
    ''' </summary>
    Private Sub AddVisibleField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        mVisibleFields.Add(column)
        If refresh Then
            FillVisibleList()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the available list, this list is never sorted, because its order is the display
    ''' order. The clear-then-rebind step is the same as in FillAvailableList.
    ''' </summary>
    Private Sub FillVisibleList()
        Try
            lbVisible.DataSource = Nothing
            If Not mVisibleFields Is Nothing Then
                lbVisible.DataSource = mVisibleFields
                If chkShowContact.Checked Or chkShowCompany.Checked Or chkShowGroup.Checked Or chkShowOpps.Checked Or chkShowParent.Checked Or chkShowHistory.Checked Then
                    lbVisible.DisplayMember = "DataMember"
                Else
                    lbVisible.DisplayMember = "Caption"
                End If
            End If

            ' Remove is enabled only when the visible list has items, and the first item is
            ' selected by default.
            If lbVisible.Items.Count > 0 Then
                lbVisible.SelectedIndex = 0
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsTaskList:FillVisibleList")
        End Try
    End Sub

    ''' <summary>
    ''' Writes calendar preferences when PreferencesCVP is set, then applies the lists to the grid.
    ''' Available columns are hidden, and visible columns are shown with positions numbered in list
    ''' order. For a visible list [A, B, C], A gets Position 0, B gets 1 and C gets 2. Columns in
    ''' neither list keep their current state. A failure partway through is logged and leaves what
    ''' was already applied.
    ''' </summary>
    Private Sub SaveSelectedFields()

        Try
            If Not PreferencesCVP Is Nothing Then
                ' CStr turns an empty selection into an empty string, so the setting is cleared
                ' rather than skipped.
                PreferencesCVP.SetValue("Schedule.ContactsDisplay", CStr(cmbContactsDisplay.SelectedItem))

                If cmbContactsSortOrder.SelectedItem Is Nothing Then
                    PreferencesCVP.SetValue("Schedule.ContactsDisplayOrder", "")
                Else
                    ' The sort order is stored by display name, the ObjectNamed Name, not by the
                    ' descriptor it wraps.
                    PreferencesCVP.SetValue("Schedule.ContactsDisplayOrder", CType(cmbContactsSortOrder.SelectedItem, ObjectNamed).Name)
                End If


                ' Checkbox states are stored as the strings "TRUE" and "FALSE", not as Boolean
                ' values.
                PreferencesCVP.SetValue("Schedule.DisplayIconsType", IIf(UiChkIconTypes.Checked, "TRUE", "FALSE"))
                PreferencesCVP.SetValue("Schedule.DisplayIconsInvitations", IIf(UiChkIconInvitations.Checked, "TRUE", "FALSE"))
                PreferencesCVP.SetValue("Schedule.DisplayIconsSecondary", IIf(UiChkIconSecondary.Checked, "TRUE", "FALSE"))


                PreferencesCVP.SetValue("Schedule.DisplayIconsActivitySeries", IIf(UiChkIconActivitySeries.Checked, "TRUE", "FALSE"))
                PreferencesCVP.SetValue("Schedule.DisplayIconProjectTotals", IIf(UiChkIconProjectTotals.Checked, "TRUE", "FALSE"))

                PreferencesCVP.SetValue("Schedule.HideMyName", IIf(UiChkHideMyName.Checked, "TRUE", "FALSE"))
                PreferencesCVP.SetValue("Schedule.FieldLabels", IIf(UiChkFieldLabels.Checked, "TRUE", "FALSE"))
                ' The numeric label length is stored as the control's value, without conversion to
                ' text.
                PreferencesCVP.SetValue("Schedule.FieldLabels.Length", UiNumFieldLabelsLength.Value)
                PreferencesCVP.SetValue("Schedule.EachFieldOnItsOwnLine", IIf(UiChkEachFieldOnItsOwnLine.Checked, "TRUE", "FALSE"))
                PreferencesCVP.SetValue("Schedule.CompressBlankFields", IIf(uichkCompressBlanksFields.Checked, "TRUE", "FALSE"))
                PreferencesCVP.SetValue("Schedule.FieldDivider", UiCboFieldDivider.Text)
            End If

            ' Hiding runs before showing, so a column that appeared in both lists would end up
            ' visible.
            If Not mAvailableFields Is Nothing Then
                For Each column As GridEXColumn In mAvailableFields
                    column.Visible = False
                Next column
            End If


            If Not mVisibleFields Is Nothing Then
                Dim position As Integer = 0
                For Each column As GridEXColumn In mVisibleFields
                    column.Visible = True
                    column.Position = position
                    position = position + 1
                Next column
            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveSelectedFields")
        End Try
    End Sub

    ''' <summary>
    ''' Putting each field on its own line disables the field divider and its label and enables the
    ''' blank-compression option. Clearing it does the reverse.
    ''' </summary>
    Private Sub UiChkEachFieldOnItsOwnLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkEachFieldOnItsOwnLine.CheckedChanged
        uiBtnOK.Enabled = True
        UiCboFieldDivider.Enabled = Not UiChkEachFieldOnItsOwnLine.Checked
        lblFieldDivider.Enabled = Not UiChkEachFieldOnItsOwnLine.Checked
        uichkCompressBlanksFields.Enabled = UiChkEachFieldOnItsOwnLine.Checked
    End Sub

    Private Sub UiCboFieldDivider_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCboFieldDivider.SelectedIndexChanged
        ' As in the other option handlers, enabling OK marks that something has changed.
        uiBtnOK.Enabled = True
    End Sub

    Private Sub uichkCompressBlanks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uichkCompressBlanksFields.CheckedChanged
        uiBtnOK.Enabled = True
    End Sub

    Private Sub cmbContactsDisplay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        uiBtnOK.Enabled = True
    End Sub

    ''' <summary>
    ''' SaveSelectedFields must run before PopulateListsSQL. Saving writes the current list choices
    ''' into the columns' Visible and Position values, and the rebuild reads them back. In the other
    ''' order, the user's moves would be discarded. The same pair runs for each related-entity
    ''' checkbox, so toggling one also writes the preferences at once.
    ''' </summary>
    Private Sub chkShowContact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowContact.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowCompany.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGroup.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowOpps_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowOpps.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowHistory.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowParent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowParent.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub UiCboTableNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Rebuilds the lists without saving first, so moves not yet applied are replaced by the
        ' grid's current state.
        PopulateListsSQL()
    End Sub

    ''' <summary>
    ''' Enables OK and updates which icon preview buttons are usable.
    ''' </summary>
    Private Sub UiChkIcons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        uiBtnOK.Enabled = True
        SetIcons()
    End Sub

    Private Sub UiChkHideMyName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        uiBtnOK.Enabled = True
    End Sub

    Private Sub UiChkFieldNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkFieldLabels.CheckedChanged
        uiBtnOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Move Up is allowed except on the first item, and Move Down except on the last. With three
    ''' items and index 2 selected, Up is enabled and Down is disabled. This keeps the move
    ''' handlers' Index - 1 and Index + 1 within range.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Dim Column As GridEXColumn
        Try
            uiBtnMoveUp.Enabled = lbVisible.SelectedIndex > 0
            uiBtnMoveDown.Enabled = lbVisible.SelectedIndex < lbVisible.Items.Count - 1

            If lbVisible.SelectedIndex <> -1 Then
                Dim Index As Integer = lbVisible.SelectedIndex
                Column = CType(mVisibleFields(Index), GridEXColumn)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        ' Double-clicking an available item does the same as the Add button.
        uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        ' Double-clicking a visible item does the same as the Remove button.
        uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Moves the selected column from available to visible. Rebinding resets the available
    ''' selection to the first item, so the old index is restored, limited to the last item. With
    ''' five items and index 4 selected, four items remain and index 3 is selected. The moved column
    ''' is appended and selected in the visible list.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdd.Click
        If lbAvail.SelectedIndex <> -1 Then
            Dim Index As Integer = lbAvail.SelectedIndex
            Dim Column As GridEXColumn = CType(lbAvail.SelectedItem, GridEXColumn)

            mAvailableFields.Remove(Column)
            FillAvailableList()

            AddVisibleField(Column, True)
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1

            If Index < lbAvail.Items.Count Then
                lbAvail.SelectedIndex = Index
            Else
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' The index is used directly on mVisibleFields because that list is bound unsorted.
    ''' AddAvailableField re-sorts, so the column takes its sorted place, and the selection moves to
    ''' the last available item. The visible selection is restored by the same limit rule as in Add.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemove.Click
        If lbVisible.SelectedIndex <> -1 Then
            Dim Index As Integer = lbVisible.SelectedIndex
            Dim Column As GridEXColumn = CType(mVisibleFields(Index), GridEXColumn)

            mVisibleFields.Remove(Column)
            FillVisibleList()

            AddAvailableField(Column, True)
            lbAvail.SelectedIndex = lbAvail.Items.Count - 1

            If Index < lbVisible.Items.Count Then
                lbVisible.SelectedIndex = Index
            Else
                lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected column one place up. From [A, B, C] with C selected, removing C leaves
    ''' [A, B], and inserting at 1 gives [A, C, B] with index 1 selected. This relies on
    ''' lbVisible_SelectedIndexChanged enabling the button only when the index is above 0.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnMoveUp.Click
        Dim Index As Integer = lbVisible.SelectedIndex
        Dim Column As GridEXColumn = CType(mVisibleFields(Index), GridEXColumn)

        mVisibleFields.Remove(Column)
        mVisibleFields.Insert(Index - 1, Column)

        FillVisibleList()

        lbVisible.SelectedIndex = Index - 1
    End Sub

    ''' <summary>
    ''' Moves the selected column one place down. From [A, B, C] with A selected, removing A leaves
    ''' [B, C], and inserting at 1 gives [B, A, C]. Index + 1 stays within range because the button
    ''' is enabled only below the last item.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnMoveDown.Click
        Dim Index As Integer = lbVisible.SelectedIndex
        Dim Column As GridEXColumn = CType(mVisibleFields(Index), GridEXColumn)

        mVisibleFields.Remove(Column)
        mVisibleFields.Insert(Index + 1, Column)

        FillVisibleList()

        lbVisible.SelectedIndex = Index + 1
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click
        ' OK applies everything before closing. Cancel only closes, but changes already saved by a
        ' checkbox toggle stay applied.
        SaveSelectedFields()
        Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnCancel.Click
        Close()
    End Sub

    Private Sub UiBtnAppearance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBtnAppearance.Click
        ' --
        ' AT-1165 The appearance button will now open the Appearance form. This form will have options given to the
        '         user including turning gridlines on/off, alternating row colors, etc.
        ' --
        Try
            ' The appearance dialog is given the same grid object, so its changes act on this grid
            ' directly. It is disposed explicitly because a form shown with ShowDialog is not
            ' disposed when it closes.
            Dim AppForm As New frmAppearancev5
            AppForm.Grid = Me.GridEx
            AppForm.ShowDialog()
            AppForm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "UsrGridEx:mnuActions_Appearances_click")
        End Try

    End Sub


    ''' <summary>
    ''' Toggles the options panel and labels the button with the action it will perform next.
    ''' </summary>
    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoreOptions.Click
        pnlOptions.Visible = Not pnlOptions.Visible
        If pnlOptions.Visible Then
            uiBtnMoreOptions.Text = "Less Options"
        Else
            uiBtnMoreOptions.Text = "More Options"
        End If
    End Sub

    Private Sub picbtnCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnCall.Click
        ' Each icon preview button shows a message explaining when its icon appears. These buttons
        ' are usable only while SetIcons enables their group.
        MessageBox.Show("This icon will be placed on all activities of type 'Call'.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    Private Sub picbtnMeeting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnMeeting.Click
        MessageBox.Show("This icon will be placed on all activities of type 'Meeting'.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    Private Sub picbtnToDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnToDo.Click
        MessageBox.Show("This icon will be placed on all activities of type 'To-Do'.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    Private Sub picbtnGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnGreen.Click
        MessageBox.Show("This icon will be placed on all activities when all invitation have been accepted.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    Private Sub picbtnOrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnOrange.Click
        MessageBox.Show("This icon will be placed on all activities when partial invitation have been accepted.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    Private Sub picbtnRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnRed.Click
        MessageBox.Show("This icon will be placed on all activities when no invitation have been accepted.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    Private Sub picbtnNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnNotes.Click
        MessageBox.Show("This icon will be placed on all activities when there are notes in the details field.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    Private Sub picbtnRecurring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnRecurring.Click
        MessageBox.Show("This icon will be placed on all activities when all recurring activities.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    Private Sub picbtnAlarmed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnAlarmed.Click
        MessageBox.Show("This icon will be placed on all activities when all alarmed activities.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Changing the contact sort order enables OK, like the other option handlers.
    ''' </summary>
    Private Sub cmbContactsSortOrder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbContactsSortOrder.SelectedIndexChanged
        uiBtnOK.Enabled = True
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows the explanation for the icon used on custom-type activities, in the same way as
        ' the other icon buttons.
        MessageBox.Show("This icon will be placed on all activities of type 'Custom'.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
    End Sub

End Class
