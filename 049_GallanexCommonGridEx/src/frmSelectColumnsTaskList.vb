' Lets the user choose which columns of a Janus GridEX task-list grid are shown, and in what
' order, and edits calendar display preferences. PopulateListsSQL adds column sets to GridEx for
' the extended activity entity and for each checked related entity. It then decides, column by
' column, whether the column may be offered, and splits the offered columns into the available and
' visible ArrayLists behind two list boxes. Add, Remove and the move buttons shuffle columns
' between and within those lists. SaveSelectedFields writes the result back to the grid as Visible
' and Position and stores the preferences. Each related-entity checkbox saves first and then
' repopulates, so the grid's own column state carries the user's choices across every rebuild.
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Public Class frmSelectColumnsTaskList
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Supplies the custom entity descriptors, entity managers and contact field descriptors that
    ''' PopulateEntities and PopulateListsSQL query.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Hidden columns offered for adding, kept as GridEXColumn objects of GridEx.RootTable. The
    ''' list is rebuilt on every PopulateListsSQL and re-sorted each time it is shown.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Columns that will be visible, in the order SaveSelectedFields turns into grid positions 0,
    ''' 1, 2 and so on. A column sits in this list or in mAvailableFields, not in both.
    ''' </summary>
    Private mVisibleFields As ArrayList
    ''' <summary>
    ''' When this is Nothing, the contact sort-order choices are not loaded and SaveSelectedFields
    ''' writes no preferences.
    ''' </summary>
    Private PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar
    Private mAvailableFieldsContacts As ArrayList
    Public AssemblyInfo As AssemblyInfo
    ''' <summary>
    ''' The grid being edited. Its columns are changed in place, so the caller sees every change
    ''' without copying anything back.
    ''' </summary>
    Private _Gridex As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Prefix of the parent-entity column keys. It is matched case-insensitively in
    ''' PopulateListsSQL, both to decide whether such columns are offered and to drop that entity's
    ''' own ID column.
    ''' </summary>
    Private _ProjectEntityName As String

#Region "properties"

    ''' <summary>
    ''' Must be set before PopulateEntities or PopulateListsSQL runs, since both read
    ''' GridEx.RootTable.
    ''' </summary>
    Public Property GridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _Gridex
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _Gridex = value
        End Set
    End Property

    Private Property ProjectEntityName() As String
        Get
            Return _ProjectEntityName
        End Get
        Set(ByVal value As String)
            _ProjectEntityName = value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the options panel, so callers can show or hide it without
    ''' reaching into the form's controls.
    ''' </summary>
    Public Property pnlOptionsVisible() As Boolean
        Get
            Return Me.pnlOptions.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.pnlOptions.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the button that toggles the options panel.
    ''' </summary>
    Public Property btnOptionsVisible() As Boolean
        Get
            Return Me.uiBtnMoreOptions.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.uiBtnMoreOptions.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the parent-entity combo with a "(none)" entry followed by each custom sub-entity as an
    ''' ObjectNamed value/name pair. It then preselects the entry whose name matches the grid's root
    ''' table Tag.
    ''' </summary>
    Private Sub PopulateEntities()
        Try
            'UiCboDisplayParent
            UiCboDisplayParent.Items.Clear()
            ' The empty value of the "(none)" entry means it can never be matched by the Tag check
            ' below, because empty prefixes are rejected there.
            UiCboDisplayParent.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("", "(none)"))

            For Each ent As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                UiCboDisplayParent.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ent.Name, ent.DisplayName))
            Next ent

            UiCboDisplayParent.DisplayMember = "Name"
            UiCboDisplayParent.DataMember = "Value"

            ' The Tag text before the first "|" is the entity name. For example, a Tag of
            ' "Projects|x" selects the entry whose Value is "Projects" and enables the parent
            ' controls. An empty prefix selects nothing.
            If Not (Me.GridEx.RootTable.Tag Is Nothing) Then
                ' The counter mirrors the item position, because SelectedIndex needs an index
                ' while the loop walks the items themselves.
                Dim i As Integer = 0
                For Each ctrl As Janus.Windows.EditControls.UIComboBoxItem In UiCboDisplayParent.Items
                    If CType(ctrl.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value = (Me.GridEx.RootTable.Tag).ToString.Substring(0, (Me.GridEx.RootTable.Tag).ToString.IndexOf("|")) AndAlso (Me.GridEx.RootTable.Tag).ToString.Substring(0, (Me.GridEx.RootTable.Tag).ToString.IndexOf("|")) <> String.Empty Then
                        UiCboDisplayParent.SelectedIndex = i
                        chkShowParent.Enabled = True
                        UiCboDisplayParent.Enabled = True
                        Exit For
                    End If
                    i = i + 1
                Next
            End If
        Catch exp As Exception
            LogError.Write(exp, "frmSelectColumnsSQL:PopulateEntities")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both column lists from the grid's current state. It adds column sets for checked
    ''' entities, marks each root column as offered or not through ShowInFieldChooser, then sorts
    ''' the offered columns into visible and available lists by their current Visible flag. Callers
    ''' run SaveSelectedFields first, so user choices already sit on the grid before this reads them
    ''' back.
    ''' </summary>
    Public Sub PopulateListsSQL()
        Dim column As GridEXColumn
        Dim colIdx As Integer
        Try
            ' The contact sort-order choices are only loaded when calendar preferences exist, and
            ' only once so that reruns keep the list and its selection. Each entry pairs a contact
            ' field descriptor with its display name.
            If Not PreferencesCVP Is Nothing AndAlso cmbContactsSortOrder.Items.Count = 0 Then
                For Each contactField As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()
                    Dim lstObj = New Gallanex.Common.Classes.Objects.ObjectNamed(contactField, contactField.DisplayName)
                    cmbContactsSortOrder.Items.Add(lstObj)
                Next contactField
                cmbContactsSortOrder.Sorted = True
                cmbContactsSortOrder.ValueMember = "Value"
                cmbContactsSortOrder.DisplayMember = "Name"
            End If

            ' Both lists are recreated from scratch, so nothing from an earlier run survives
            ' except what was written onto the grid's columns.
            mAvailableFields = New ArrayList
            mAvailableFieldsContacts = New ArrayList

            mVisibleFields = New ArrayList
            ' These initial display members are overridden in FillAvailableList and
            ' FillVisibleList depending on the entity checkboxes.
            lbAvail.DisplayMember = "Caption"
            lbVisible.DisplayMember = "Caption"

            'override customentityname and get descriptors from manager and add manager columns
            Dim manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            ' The extended activity columns are added whenever that entity's manager exists,
            ' independent of any checkbox.
            If Not manager Is Nothing Then
                Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEx, manager, False, False)
            End If

            ' Each checked related entity adds its columns to the grid. An unchecked entity adds
            ' nothing here, and its columns already on the grid are handled by the prefix rules in
            ' the loop below.
            If chkShowContact.Checked Then
                Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False, True)
            End If

            If chkShowCompany.Checked Then
                Gallanex.Common.Classes.Companies.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False)
            End If

            If chkShowGroup.Checked Then
                Gallanex.Common.Classes.Groups.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False)
            End If
            If chkShowOpps.Checked Then
                Gallanex.Common.Classes.Opportunities.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False)
            End If
            If chkShowHistory.Checked Then
                Gallanex.Common.Classes.Histories.AddColumnsFromDescriptors(HostFramework, GridEx, False)
            End If


            ' Parent-entity columns come from the manager found under ProjectEntityName. Nothing
            ' is added when no manager is returned.
            If chkShowParent.Checked Then
                Dim descriptorProject As Act.Framework.CustomEntities.CustomEntityDescriptor
                Dim managerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

                descriptorProject = Nothing
                descriptorProject = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ProjectEntityName)
                managerProject = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ProjectEntityName)
                If Not managerProject Is Nothing Then
                    Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEx, managerProject, False, True)
                End If
            End If

            ' Default rule: a column is offered only if it is already visible. Keys containing "."
            ' skip the prefix rules entirely and keep this default.
            For Each column In GridEx.RootTable.Columns
                column.ShowInFieldChooser = column.Visible
                If column.Key.ToString.IndexOf(".") = -1 Then
                    ' These prefix tests are case-sensitive and include the trailing space. For
                    ' example, key "COMPANY Name" with Show Company unchecked and the column
                    ' hidden ends up not offered, so it appears in neither list.
                    If column.Key.StartsWith("CONTACT ") Then
                        If chkShowContact.Checked Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("COMPANY ") Then
                        If chkShowCompany.Checked Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("GROUP ") Then
                        If chkShowGroup.Checked Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("OPPORTUNITY ") Then
                        If chkShowOpps.Checked Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("HISTORY ") Then
                        If chkShowHistory.Checked Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("TBL_ACTIVITY ") Or column.Key.StartsWith("ACTIVITY ") Then
                        column.ShowInFieldChooser = True
                    ElseIf column.Key.StartsWith("TOOLKITEXTENDED_ACTIVITY ") Or column.Key.StartsWith("TOOLKITEXTENDED_ACTV ") Then
                        ' Bookkeeping keys of the extended activity entity are never offered, and
                        ' two keys get friendlier captions. Matching is on the exact key, so every
                        ' "TOOLKITEXTENDED_ACTV " key falls to Case Else and is offered.
                        Select Case column.Key
                            Case "TOOLKITEXTENDED_ACTIVITY Record Creator", "TOOLKITEXTENDED_ACTIVITY Last Edited By", "TOOLKITEXTENDED_ACTIVITY Record Manager", "TOOLKITEXTENDED_ACTIVITY Private", "TOOLKITEXTENDED_ACTIVITY Completed", "TOOLKITEXTENDED_ACTIVITY Edit Date", "TOOLKITEXTENDED_ACTIVITY ParentEntityName", "TOOLKITEXTENDED_ACTIVITY Create Date", "TOOLKITEXTENDED_ACTIVITY ChildEntityID", "TOOLKITEXTENDED_ACTIVITY ChildEntityName", "TOOLKITEXTENDED_ACTIVITY ParentEntityID"
                                column.ShowInFieldChooser = False
                            Case "TOOLKITEXTENDED_ACTIVITY ColorInList"
                                column.ShowInFieldChooser = True
                                column.Caption = "Color Category"
                            Case "TOOLKITEXTENDED_ACTIVITY PositionInList"
                                column.ShowInFieldChooser = True
                                column.Caption = "Position"
                            Case Else
                                column.ShowInFieldChooser = True
                        End Select
                    ElseIf column.Key.ToString.ToUpper.StartsWith(ProjectEntityName.ToString.ToUpper & " ") Then
                        If chkShowParent.Checked Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    Else
                        column.ShowInFieldChooser = column.Visible
                    End If
                End If
            Next
            ' Walking by display position rather than collection order makes mVisibleFields start
            ' in the grid's current on-screen order. Offered columns that are not visible go to
            ' the available list.
            For colIdx = 0 To Me.GridEx.RootTable.Columns.Count - 1
                column = Me.GridEx.RootTable.Columns.GetColumnInPosition(colIdx)
                If column.ShowInFieldChooser Then
                    If column.Visible Then
                        mVisibleFields.Add(column)
                    Else
                        ' The exclusion filter below applies only while some related entity is
                        ' shown. With every entity box cleared, each offered hidden column goes
                        ' straight to the available list.
                        If chkShowContact.Checked Or chkShowCompany.Checked Or chkShowGroup.Checked Or chkShowParent.Checked Or chkShowOpps.Checked Or chkShowHistory.Checked Then
                            Dim bAdd As Boolean
                            bAdd = True
                            If column.DataMember.ToUpper.Contains(" ColorInList".ToUpper) Then
                            End If
                            If column.DataMember.ToUpper.Contains(" PositionInList".ToUpper) Then
                            End If


                            ' Every test is a case-insensitive substring match on DataMember. For
                            ' example, "TBL_ACTIVITY PriorityId" contains "ACTIVITY PRIORITYID"
                            ' once upper-cased, so it is excluded. " PRIVATE" likewise drops any
                            ' member with a word starting "Private" after a space.
                            If column.DataMember.ToUpper.Contains(" PRIVATE".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains(" ParentEntityID".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains(" ParentEntityName".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains(" ChildEntityName".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains(" ChildEntityID".ToUpper) Then
                                bAdd = False
                            End If
                            ' With ProjectEntityName "Project", this drops members containing
                            ' "PROJECT PROJECTID", meaning the parent entity's own ID column.
                            If ProjectEntityName.ToUpper <> String.Empty Then
                                If column.DataMember.ToUpper.Contains(ProjectEntityName.ToUpper & " " & ProjectEntityName.ToUpper & "ID".ToUpper) Then
                                    bAdd = False
                                End If
                            End If


                            If column.DataMember.ToUpper.Contains("ACTIVITY PriorityId".ToUpper) Then
                                bAdd = False
                            End If

                            If column.DataMember.ToUpper.Contains("ACTIVITY AssociatedWith".ToUpper) Then
                                bAdd = False
                            End If


                            If column.DataMember.ToUpper.Contains("ACTIVITY AccessorActivityId".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY AccessorId".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY AccessorName".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ActivityId".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ActivitySeriesAppliedId".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY AlarmClearedDates".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY Attachment".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY CalendarAccessLevel".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ClearedDates".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY CoreFieldsChanged".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY CurrentStateCompanies".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY CurrentStateGroups".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY DataExchangeCreateDate".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY DataExchangeEditDate".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY DeletedDates".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY EmailBody".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY EmailSubject".ToUpper) Then
                                bAdd = False
                            End If

                            If column.DataMember.ToUpper.Contains("ACTIVITY ExistsInDB".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ExternalId".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY GCMembershipChanged".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY HiddenContactCount".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY InsertSeparateActivityPerContact".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY InvitationFieldsChanged".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsAlarmCleared".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsClearedWithHistory".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsDirty".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsEvent".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsFirstOccurrence".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsInvitationAcknowledged".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsLoggedUserAParticipant".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsLoggedUserOnlyParticipant".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsLoggedUserOrganizer".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsLoggedUsersInstance".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsOrganizersInstance".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsRecurEndless".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY MasterActivityId".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY NewlyAddedUsers".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY NonCoreDirtyFieldCount".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY OrganizeUserId".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditAlarmCleared".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditOccurEndTime".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditOccurTime".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditRecurSpec".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditScheduledWithContactId".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditStartTime".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PrioritySortId".ToUpper) Then
                                bAdd = False
                            End If

                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurChangeOption".ToUpper) Then

                                bAdd = False
                            End If
                            ' Because matching is by substring, this test also catches "ACTIVITY
                            ' RecurDayType", the same as the explicit check that follows it.
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurDay".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurDayType".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurEndDate".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurFreq".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurModifier".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurMonth".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurPeriod".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurSourceActivityId".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurSpec".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ScheduleFieldsChanged".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY SourceId".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY StatusExceptions".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY TypeId".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY UniversalOccurenceDateChanged".ToUpper) Then

                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY UniversalOccurrenceDate".ToUpper) Then
                                bAdd = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY UpdateLinkedActivities".ToUpper) Then

                                bAdd = False
                            End If

                            If bAdd Then
                                mAvailableFields.Add(column)
                            End If
                        Else
                            mAvailableFields.Add(column)
                        End If
                    End If
                End If
            Next

            ' The list boxes are rebound only after both lists are complete, so their selection
            ' and button states reflect the final contents.
            FillAvailableList()
            FillVisibleList()
        Catch exp As Exception
            LogError.Write(exp, "PopulateListsSQL")
        End Try
    End Sub

    ''' <summary>
    ''' Enables each group of preview icons to match its checkbox, so disabled pictures show which
    ''' icon groups are switched off.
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
        Catch exp As Exception
            LogError.Write(exp, "SetIcons")
        End Try
    End Sub

    ''' <summary>
    ''' Appends a column to the available list. Pass refresh as False to batch several additions and
    ''' rebind once afterwards.
    ''' </summary>
    Private Sub AddAvailableField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        mAvailableFields.Add(column)
        If refresh Then
            FillAvailableList()
        End If
    End Sub

    ''' <summary>
    ''' Sorts mAvailableFields in place with ColumnKeySort, using invariant-culture StringSort
    ''' comparison, then binds it. The Add button is enabled only when at least one item exists, and
    ''' the first item is then selected.
    ''' </summary>
    Private Sub FillAvailableList()
        Try

            ' DataSource is cleared before being set again, so the list box rebinds to the
            ' ArrayList after its contents have changed in place.
            lbAvail.DataSource = Nothing
            If Not mAvailableFields Is Nothing Then
                Dim oSort As New Sorting.ColumnKeySort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
                mAvailableFields.Sort(oSort)
                lbAvail.DataSource = mAvailableFields
                ' When any related entity is shown, the list displays DataMember, which carries
                ' the table prefix (as the filters in PopulateListsSQL rely on), instead of
                ' Caption.
                If chkShowContact.Checked Or chkShowCompany.Checked Or chkShowGroup.Checked Or chkShowParent.Checked Or chkShowOpps.Checked Or chkShowHistory.Checked Then
                    lbAvail.DisplayMember = "DataMember"
                Else
                    lbAvail.DisplayMember = "Caption"
                End If
            End If
            If lbAvail.Items.Count > 0 Then
                lbAvail.SelectedIndex = 0
                uiBtnAdd.Enabled = True
            Else
                uiBtnAdd.Enabled = False
            End If
        Catch exp As Exception
            LogError.Write(exp, "frmSelectColumnsTaskList:FillAvailableList")
        End Try
    End Sub

    ''' <summary>
    ''' Appends a column to the end of the visible list, which makes it the last grid position at
    ''' the next save.
    ''' </summary>
    Private Sub AddVisibleField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        mVisibleFields.Add(column)
        If refresh Then
            FillVisibleList()
        End If
    End Sub

    ''' <summary>
    ''' Binds mVisibleFields without sorting, because its order is the column order
    ''' SaveSelectedFields writes to the grid. Remove is enabled only when something is listed.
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
            If lbVisible.Items.Count > 0 Then
                lbVisible.SelectedIndex = 0
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If
        Catch exp As Exception
            LogError.Write(exp, "frmSelectColumnsTaskList:FillVisibleList")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the form's state. Calendar preferences are written when PreferencesCVP exists, then
    ''' each available column is hidden and each visible column is shown at its list index. The
    ''' checkbox handlers call this too, so grid changes made by a checkbox toggle remain even if
    ''' the dialog is later cancelled.
    ''' </summary>
    Private Sub SaveSelectedFields()
        Dim i As Integer
        Dim column As GridEXColumn
        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            If Not PreferencesCVP Is Nothing Then 'preferences for contacts
                ' Booleans are stored as the strings "TRUE" and "FALSE", and numbers and text as
                ' plain strings, because SetValue takes a string value.
                PreferencesCVP.SetValue("Schedule.ContactsDisplay", CType(cmbContactsDisplay.SelectedItem, String))
                If cmbContactsSortOrder.SelectedItem Is Nothing Then
                    PreferencesCVP.SetValue("Schedule.ContactsDisplayOrder", "")
                Else
                    ' Stores the Name half of the ObjectNamed pair, which is the field's display
                    ' name, rather than the descriptor held in Value.
                    PreferencesCVP.SetValue("Schedule.ContactsDisplayOrder", CType(cmbContactsSortOrder.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Name)
                End If

                PreferencesCVP.SetValue("Schedule.DisplayIconsType", CStr(IIf(UiChkIconTypes.Checked = True, "TRUE", "FALSE")))
                PreferencesCVP.SetValue("Schedule.DisplayIconsInvitations", CStr(IIf(UiChkIconInvitations.Checked = True, "TRUE", "FALSE")))
                PreferencesCVP.SetValue("Schedule.DisplayIconsSecondary", CStr(IIf(UiChkIconSecondary.Checked = True, "TRUE", "FALSE")))
                PreferencesCVP.SetValue("Schedule.DisplayIconsActivitySeries", CStr(IIf(UiChkIconActivitySeries.Checked = True, "TRUE", "FALSE")))
                PreferencesCVP.SetValue("Schedule.DisplayIconProjectTotals", CStr(IIf(UiChkIconProjectTotals.Checked = True, "TRUE", "FALSE")))

                PreferencesCVP.SetValue("Schedule.HideMyName", CStr(IIf(UiChkHideMyName.Checked = True, "TRUE", "FALSE")))
                PreferencesCVP.SetValue("Schedule.FieldLabels", CStr(IIf(UiChkFieldLabels.Checked = True, "TRUE", "FALSE")))
                PreferencesCVP.SetValue("Schedule.FieldLabels.Length", CStr(UiNumFieldLabelsLength.Value))
                PreferencesCVP.SetValue("Schedule.EachFieldOnItsOwnLine", CStr(IIf(UiChkEachFieldOnItsOwnLine.Checked = True, "TRUE", "FALSE")))
                PreferencesCVP.SetValue("Schedule.CompressBlankFields", CStr(IIf(uichkCompressBlanksFields.Checked = True, "TRUE", "FALSE")))
                PreferencesCVP.SetValue("Schedule.FieldDivider", CStr(UiCboFieldDivider.Text))
            End If

            ' Available columns are hidden before visible ones are positioned, so only the visible
            ' set takes part in the positions 0 to n-1.
            If Not mAvailableFields Is Nothing Then
                For Each column In mAvailableFields
                    column.Visible = False
                Next
            End If

            ' The position follows list order. For example, with visible list [Subject, Date,
            ' Regarding], Subject gets position 0, Date 1 and Regarding 2.
            If Not mVisibleFields Is Nothing Then
                i = 0
                For Each column In mVisibleFields
                    column.Visible = True
                    column.Position = i
                    i += 1
                Next
            End If
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Catch exp As Exception
            LogError.Write(exp, "SaveSelectedFields")
        End Try
    End Sub

#End Region

#Region "form event handlers"

    ''' <summary>
    ''' A field divider only matters when fields share a line, and compressing blanks only when each
    ''' field has its own line, so the two controls are enabled in opposite ways.
    ''' </summary>
    Private Sub UiChkEachFieldOnItsOwnLine_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UiChkEachFieldOnItsOwnLine.CheckedChanged
        uiBtnOK.Enabled = True
        UiCboFieldDivider.Enabled = Not UiChkEachFieldOnItsOwnLine.Checked
        lblFieldDivider.Enabled = Not UiChkEachFieldOnItsOwnLine.Checked
        uichkCompressBlanksFields.Enabled = UiChkEachFieldOnItsOwnLine.Checked
    End Sub

    Private Sub UiCboFieldDivider_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UiCboFieldDivider.SelectedIndexChanged
        uiBtnOK.Enabled = True
    End Sub

    Private Sub uichkCompressBlanks_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uichkCompressBlanksFields.CheckedChanged
        uiBtnOK.Enabled = True
    End Sub

    Private Sub cmbContactsDisplay_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        uiBtnOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Saving first writes the user's current choices onto the grid, so the rebuild that follows
    ''' reads them back instead of losing them. The other entity checkboxes follow the same order.
    ''' </summary>
    Private Sub chkShowContact_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowContact.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowCompany_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowCompany.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowGroup_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowGroup.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowOpps_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowOpps.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub chkShowHistory_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowHistory.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub


    Private Sub chkShowParent_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowParent.CheckedChanged
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    Private Sub UiCboTableNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        PopulateListsSQL()
    End Sub

    Private Sub UiChkIcons_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        uiBtnOK.Enabled = True
        SetIcons()
    End Sub

    Private Sub UiChkHideMyName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        uiBtnOK.Enabled = True
    End Sub

    Private Sub UiChkFieldNames_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UiChkFieldLabels.CheckedChanged
        uiBtnOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Move Up is enabled only past the first row, and Move Down only before the last. For example,
    ''' with three rows and index 2 selected, only Move Up is enabled.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.SelectedIndexChanged
        Dim column As GridEXColumn
        Dim i As Integer
        Try
            uiBtnMoveUp.Enabled = lbVisible.SelectedIndex > 0
            uiBtnMoveDown.Enabled = lbVisible.SelectedIndex < lbVisible.Items.Count - 1
            If lbVisible.SelectedIndex <> -1 Then
                i = lbVisible.SelectedIndex
                column = CType(mVisibleFields(i), GridEXColumn)
            End If


        Catch exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A double-click reuses the Add button's logic. Its sender is Nothing, which that handler
    ''' never reads.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Moves the selected column from the available list to the end of the visible list. The column
    ''' is taken from SelectedItem, because the available list is sorted. Afterwards the same index
    ''' stays selected, or the last row if the list shrank past it.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdd.Click
        Dim column As GridEXColumn
        Dim i As Integer
        If lbAvail.SelectedIndex <> -1 Then
            i = lbAvail.SelectedIndex
            column = CType(lbAvail.SelectedItem, GridEXColumn)
            mAvailableFields.Remove(column)
            FillAvailableList()
            AddVisibleField(column, True)
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            ' For example, with three available items and index 2 selected, two remain after
            ' removal. Index 2 is then out of range, so index 1 is selected.
            If i < lbAvail.Items.Count Then
                lbAvail.SelectedIndex = i
            Else
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected visible column back to the available list. The list-box index can be used
    ''' directly on mVisibleFields because FillVisibleList binds it unsorted.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemove.Click
        Dim column As GridEXColumn
        Dim i As Integer

        If lbVisible.SelectedIndex <> -1 Then
            i = lbVisible.SelectedIndex
            column = CType(mVisibleFields(i), GridEXColumn)
            mVisibleFields.Remove(column)
            FillVisibleList()
            AddAvailableField(column, True)
            ' The available list has just been re-sorted, so this selects its last row in sorted
            ' order, which is not necessarily the column that was just moved.
            lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            If i < lbVisible.Items.Count Then
                lbVisible.SelectedIndex = i
            Else
                lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected column with the one above it by removing it and reinserting it one slot
    ''' earlier. For example, index 2 moves to index 1 and stays selected. This relies on the button
    ''' being enabled only when the index is above 0.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnMoveUp.Click
        Dim column As GridEXColumn
        Dim orgIdx As Integer
        orgIdx = lbVisible.SelectedIndex
        column = CType(mVisibleFields(orgIdx), GridEXColumn)
        mVisibleFields.Remove(column)
        mVisibleFields.Insert(orgIdx - 1, column)
        FillVisibleList()
        lbVisible.SelectedIndex = orgIdx - 1
    End Sub

    ''' <summary>
    ''' The mirror of move up. It relies on the button being enabled only when the selection is
    ''' before the last row.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnMoveDown.Click
        Dim column As GridEXColumn
        Dim orgIdx As Integer
        orgIdx = lbVisible.SelectedIndex
        column = CType(mVisibleFields(orgIdx), GridEXColumn)
        mVisibleFields.Remove(column)
        mVisibleFields.Insert(orgIdx + 1, column)
        FillVisibleList()
        lbVisible.SelectedIndex = orgIdx + 1
    End Sub

    ''' <summary>
    ''' Writes the choices to the grid and preferences before closing. Cancel just closes, without
    ''' this final save.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click
        SaveSelectedFields()
        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the appearance dialog on the same grid instance, so its changes apply directly to
    ''' GridEx. The dialog is disposed after it returns.
    ''' </summary>
    Private Sub UiBtnAppearance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBtnAppearance.Click
        Try
            Dim frm As frmAppearancev5
            frm = New frmAppearancev5
            frm.Grid = Me.GridEx
            frm.ShowDialog()
            frm.Dispose()
        Catch exp As Exception
            LogError.Write(exp, "UsrGridEx:mnuActions_Appearances_click")
        End Try
    End Sub
#End Region

#Region "CustomExtend"
    ''' <summary>
    ''' Toggles the options panel and relabels the button to describe the next click.
    ''' </summary>
    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoreOptions.Click
        pnlOptions.Visible = Not pnlOptions.Visible
        If pnlOptions.Visible Then
            Me.uiBtnMoreOptions.Text = "Less Options"
        Else
            Me.uiBtnMoreOptions.Text = "More Options"
        End If
    End Sub

    ''' <summary>
    ''' The icon buttons only explain what their icon marks, through a message box. Whether the icon
    ''' is shown is controlled by the icon checkboxes and SetIcons.
    ''' </summary>
    Private Sub picbtnCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnCall.Click
        MessageBox.Show("This icon will be placed on all activities of type 'Call'.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    Private Sub picbtnMeeting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnMeeting.Click
        MessageBox.Show("This icon will be placed on all activities of type 'Meeting'.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    Private Sub picbtnToDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnToDo.Click
        MessageBox.Show("This icon will be placed on all activities of type 'To-Do'.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    Private Sub picbtnGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnGreen.Click
        MessageBox.Show("This icon will be placed on all activities when all invitation have been accepted.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    Private Sub picbtnOrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnOrange.Click
        MessageBox.Show("This icon will be placed on all activities when partial invitation have been accepted.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    Private Sub picbtnRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnRed.Click
        MessageBox.Show("This icon will be placed on all activities when no invitation have been accepted.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    Private Sub picbtnNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnNotes.Click
        MessageBox.Show("This icon will be placed on all activities when there are notes in the details field.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    Private Sub picbtnRecurring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnRecurring.Click
        MessageBox.Show("This icon will be placed on all activities when all recurring activities.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    Private Sub picbtnAlarmed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnAlarmed.Click
        MessageBox.Show("This icon will be placed on all activities when all alarmed activities.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub

    ''' <summary>
    ''' Any change to the sort order enables OK, like the other option controls.
    ''' </summary>
    Private Sub cmbContactsSortOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbContactsSortOrder.SelectedIndexChanged
        uiBtnOK.Enabled = True
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MessageBox.Show("This icon will be placed on all activities of type 'Custom'.", "Impact - Calendar View Plus", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
    End Sub
#End Region
End Class
