' Lets the user choose which columns of a task-list GridEX are shown and in what order, and edits
' schedule display preferences when a Preferences_Calendar object is present. PopulateListsSQL has
' shared helpers add columns for the extended activity entity and for each ticked related entity.
' It then splits the grid's offered columns into a sorted available list and an ordered visible
' list, both held in ArrayLists. The Add, Remove and Move buttons only rearrange those lists;
' SaveSelectedFields writes Visible and Position back to the grid and stores the preferences.
' Ticking a related-entity box runs SaveSelectedFields before PopulateListsSQL, so current picks
' survive the rebuild.
#Region "Imports"
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes
Imports Janus.Windows.ButtonBar
Imports Janus.Windows.EditControls
Imports Act.UI
Imports System.Collections
Imports System.ComponentModel
Imports System.Web
Imports Act.Business
Imports Gallanex.Common.Classes.CustomControls
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes.Objects
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
#End Region
Public Class frmSelectColumnsTaskList
    Inherits FormGallanex

    Private HostApplication As ActApplication
    ''' <summary>
    ''' Framework used to look up custom entities, contact field descriptors and entity managers. It
    ''' must be set before PopulateEntities or PopulateListsSQL runs, because both dereference it.
    ''' </summary>
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Grid columns that are offered but not currently shown. FillAvailableList keeps them sorted,
    ''' and SaveSelectedFields turns each one invisible.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Columns the user wants shown, in the order SaveSelectedFields turns into grid positions 0,
    ''' 1, 2 and so on.
    ''' </summary>
    Private mVisibleFields As ArrayList
    ''' <summary>
    ''' Calendar preferences store. When it is Nothing, the contact sort list stays empty and
    ''' SaveSelectedFields writes column visibility only, with no preference values.
    ''' </summary>
    Private PreferencesCVP As Preferences_Calendar

    Private mAvailableFieldsContacts As ArrayList

    Public AssemblyInfo As AssemblyInfo
    ''' <summary>
    ''' Backing field for GridEx. SaveSelectedFields relies on the list entries being this grid's
    ''' own column objects, so setting Visible or Position on them changes the grid itself.
    ''' </summary>
    Private _Gridex As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Name of the parent entity whose columns are added while chkShowParent is ticked. It is also
    ''' used as a case-insensitive key prefix and in the hidden-ID filter, and PopulateListsSQL
    ''' calls ToString and ToUpper on it, so it must not be Nothing there.
    ''' </summary>
    Private Property ProjectEntityName As String

    ''' <summary>
    ''' Grid the dialog edits. The caller must set it before populating, because PopulateEntities
    ''' reads RootTable.Tag and PopulateListsSQL walks RootTable.Columns.
    ''' </summary>
    Public Property GridEx As Janus.Windows.GridEX.GridEX
        Get
            Return Me._Gridex
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            Me._Gridex = Value
        End Set
    End Property

    ''' <summary>
    ''' Lets the caller show or hide the extra options panel directly. Unlike the toggle button's
    ''' handler, it leaves the button caption as it is.
    ''' </summary>
    Public Property pnlOptionsVisible As Boolean
        Get
            Return Me.pnlOptions.Visible
        End Get
        Set(value As Boolean)
            Me.pnlOptions.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Lets the caller show or hide the button that toggles the options panel.
    ''' </summary>
    Public Property btnOptionsVisible As Boolean
        Get
            Return Me.uiBtnMoreOptions.Visible
        End Get
        Set(value As Boolean)
            Me.uiBtnMoreOptions.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the parent-entity combo with a "(none)" entry plus one entry per custom sub-entity,
    ''' each holding the entity's internal name as value and its display name as text. It then
    ''' preselects the entry that matches the grid's RootTable.Tag. Any exception is logged rather
    ''' than raised, including the ArgumentOutOfRangeException that Substring throws when the Tag
    ''' has no "|".
    ''' </summary>
    Private Sub PopulateEntities()

        Try
            Me.UiCboDisplayParent.Items.Clear()
            ' The "(none)" entry has an empty value, and the empty-string check below stops it
            ' from ever counting as a match.
            Me.UiCboDisplayParent.Items.Add(New ObjectNamed("", "(none)"))

            Dim custom As Act.Framework.CustomEntities.CustomEntityDescriptor() = Me.HostFramework.CustomEntities.GetCustomSubEntities
            For i As Integer = 0 To custom.Length - 1
                Dim entity As Act.Framework.CustomEntities.CustomEntityDescriptor = custom(i)
                Me.UiCboDisplayParent.Items.Add(New ObjectNamed(entity.Name, entity.DisplayName))
            Next
            UiCboDisplayParent.DisplayMember = "Name"
            UiCboDisplayParent.DataMember = "Value"

            ' The Tag is read as "entityName|…", and the text before the first "|" is compared
            ' with each entry's value. For a Tag of "Projects|x", the entry whose value is
            ' "Projects" is selected and the parent controls are enabled. When nothing matches, no
            ' selection or enabling happens here.
            If Me.GridEx.RootTable.Tag IsNot Nothing Then
                Dim num2 As Integer = 0
                ' num2 holds the current item's position so it can become SelectedIndex. It is not
                ' advanced past the matching item because the loop exits there.
                For Each item As UIComboBoxItem In Me.UiCboDisplayParent.Items
                    If CType(item.Value, ObjectNamed).Value = Me.GridEx.RootTable.Tag.ToString.Substring(0, Me.GridEx.RootTable.Tag.ToString.IndexOf("|")) Then
                        ' Without this check, a Tag that starts with "|" would match the "(none)"
                        ' entry and enable the parent controls.
                        If Me.GridEx.RootTable.Tag.ToString.Substring(0, Me.GridEx.RootTable.Tag.ToString.IndexOf("|")) <> String.Empty Then
                            Me.UiCboDisplayParent.SelectedIndex = num2
                            Me.chkShowParent.Enabled = True
                            Me.UiCboDisplayParent.Enabled = True
                            Exit For
                        End If
                    End If
                    num2 += 1
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds both column lists from the grid's current state. It first has the helpers add
    ''' columns, then sets ShowInFieldChooser on each column to decide whether it is offered at all.
    ''' Finally it sorts the offered columns into the visible list, in grid order, or the available
    ''' list. The lists are rebuilt from each column's Visible flag, so any rearrangement not yet
    ''' written back by SaveSelectedFields is lost; this is why the checkbox handlers save first.
    ''' </summary>
    Public Sub PopulateListsSQL()
        Try

            ' The contact sort list is filled only when preferences exist, and only once so that
            ' reruns keep the list and its selection. SaveSelectedFields reads it under the same
            ' condition.
            If Me.PreferencesCVP IsNot Nothing AndAlso Me.cmbContactsSortOrder.Items.Count = 0 Then

                ' Each contact field becomes a sort choice that holds the descriptor as its value
                ' and its display name as text. Sorted orders the combo alphabetically by that
                ' text.
                Dim list As ContactFieldDescriptor() = Me.HostFramework.Contacts.GetContactFieldDescriptors
                For Each descriptor As ContactFieldDescriptor In list
                    Dim item As ObjectNamed = New ObjectNamed(descriptor, descriptor.DisplayName)
                    Me.cmbContactsSortOrder.Items.Add(item)
                Next
                Me.cmbContactsSortOrder.Sorted = True
                Me.cmbContactsSortOrder.ValueMember = "Value"
                Me.cmbContactsSortOrder.DisplayMember = "Name"

            End If


            ' New lists are created on every run, so repeated calls do not pile up duplicate
            ' entries. The list boxes keep showing the previous lists until FillAvailableList and
            ' FillVisibleList rebind them at the end.
            Me.mAvailableFields = New ArrayList
            Me.mAvailableFieldsContacts = New ArrayList
            Me.mVisibleFields = New ArrayList


            ' These display members are replaced by the Fill methods, which choose Caption or
            ' DataMember depending on the entity boxes.
            Me.lbAvail.DisplayMember = "Caption"
            Me.lbVisible.DisplayMember = "Caption"

            Dim GallanexEntities As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
            GallanexEntities = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim GallanexCustomEntity As Act.Framework.CustomEntities.CustomEntityDescriptor
            GallanexCustomEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)

            ' The helpers receive the grid, not the lists. The lists are built afterwards from
            ' whatever columns the grid then holds.
            If GallanexEntities IsNot Nothing Then
                Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, GallanexEntities, False, False)
            End If
            ' A related entity's columns are added only while its box is ticked. Nothing here
            ' removes columns added on an earlier run; the loop below offers those only if they
            ' are already visible.
            If Me.chkShowContact.Checked = True Then
                Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, True)
            End If
            If Me.chkShowCompany.Checked = True Then
                Gallanex.Common.Classes.Companies.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False)
            End If
            If Me.chkShowGroup.Checked = True Then
                Gallanex.Common.Classes.Groups.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False)
            End If
            If Me.chkShowOpps.Checked = True Then
                Gallanex.Common.Classes.Opportunities.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False)
            End If
            If Me.chkShowHistory.Checked = True Then
                Gallanex.Common.Classes.Histories.AddColumnsFromDescriptors(Me.HostFramework, Me.GridEx, False)
            End If

            If Me.chkShowParent.Checked = True Then
                Dim ProjectCustomEntity As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                ProjectCustomEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.ProjectEntityName)
                Dim ProjectSubEntities As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                ProjectSubEntities = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Me.ProjectEntityName)
                ' Parent columns are added only when an entity manager is found for
                ' ProjectEntityName.
                If ProjectSubEntities IsNot Nothing Then
                    Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, ProjectSubEntities, False, True)
                End If
            End If

            ' Each column's default is its current visibility, so a hidden column is offered only
            ' when a rule below says so.
            For Each column As GridEXColumn In GridEx.RootTable.Columns
                column.ShowInFieldChooser = column.Visible

                ' Keys that contain a "." skip every rule and keep the default. For the other
                ' keys, an entity prefix followed by a space makes the column fully offered while
                ' that entity's box is ticked; otherwise it is offered only if already visible.
                If column.Key.ToString.IndexOf(".") = -1 Then
                    If column.Key.StartsWith("CONTACT ") Then
                        If Me.chkShowContact.Checked = True Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("COMPANY ") Then
                        If Me.chkShowCompany.Checked = True Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("GROUP ") Then
                        If Me.chkShowGroup.Checked = True Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("OPPORTUNITY ") Then
                        If Me.chkShowOpps.Checked = True Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("HISTORY ") Then
                        If Me.chkShowHistory.Checked = True Then
                            column.ShowInFieldChooser = True
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If
                    ElseIf column.Key.StartsWith("TBL_ACTIVITY ") Or column.Key.StartsWith("ACTIVITY ") Then
                        column.ShowInFieldChooser = True
                    ElseIf column.Key.StartsWith("TOOLKITEXTENDED_ACTIVITY ") Or column.Key.StartsWith("TOOLKITEXTENDED_ACTV ") Then
                        Select Case column.Key
                            ' These columns end up in neither list. SaveSelectedFields therefore
                            ' never touches them, and they keep whatever Visible value and
                            ' position they already had, even when visible.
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
                                column.ShowInFieldChooser = False

                            ' The caption is changed on the grid column itself, so the grid header
                            ' shows the new text too.
                            Case "TOOLKITEXTENDED_ACTIVITY ColorInList"
                                column.ShowInFieldChooser = True
                                column.Caption = "Color Category"

                            Case "TOOLKITEXTENDED_ACTIVITY PositionInList"
                                column.ShowInFieldChooser = True
                                column.Caption = "Position"

                            Case Else
                                column.ShowInFieldChooser = True
                        End Select
                    Else

                        ' Any other undotted key is compared, ignoring case, with
                        ' ProjectEntityName plus a space. For a name of "Project", a key "PROJECT
                        ' Budget" counts as a parent column.
                        If column.Key.ToString.ToUpper.StartsWith(Me.ProjectEntityName.ToString.ToUpper & " ") Then
                            If Me.chkShowParent.Checked = True Then
                                column.ShowInFieldChooser = True
                            Else
                                column.ShowInFieldChooser = column.Visible
                            End If
                        Else
                            column.ShowInFieldChooser = column.Visible
                        End If

                    End If
                End If
            Next

            ' Columns are walked by display position rather than collection order. The visible
            ' list therefore starts in the order the user currently sees, and saving without moves
            ' gives the same positions back.
            For i As Integer = 0 To GridEx.RootTable.Columns.Count - 1
                Dim column As GridEXColumn = GridEx.RootTable.Columns.GetColumnInPosition(i)

                If column.ShowInFieldChooser Then
                    If column.Visible Then
                        Me.mVisibleFields.Add(column)
                    Else

                        ' Filtering applies only while at least one related-entity box is ticked.
                        ' With none ticked, every hidden offered column becomes available
                        ' unfiltered.
                        If Me.chkShowContact.Checked = True Or Me.chkShowCompany.Checked = True Or Me.chkShowGroup.Checked = True Or Me.chkShowParent.Checked = True Or Me.chkShowOpps.Checked = True Or Me.chkShowHistory.Checked = True Then
                            Dim boo As Boolean = True

                            If column.DataMember.ToUpper.Contains(" ColorInList".ToUpper) Then
                            End If

                            If column.DataMember.ToUpper.Contains(" PositionInList".ToUpper) Then
                            End If


                            ' Each test is a case-insensitive substring match on DataMember, so a
                            ' pattern excludes any column whose DataMember contains it anywhere.
                            ' For example, "ACTIVITY TypeId" also matches "TBL_ACTIVITY TypeId".
                            If column.DataMember.ToUpper.Contains(" PRIVATE".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains(" ParentEntityID".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains(" ParentEntityName".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains(" ChildEntityName".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains(" ChildEntityID".ToUpper) Then
                                boo = False
                            End If
                            ' For a ProjectEntityName of "Project", this builds "PROJECT
                            ' PROJECTID" and keeps the parent's own ID column out of the available
                            ' list.
                            If Me.ProjectEntityName.ToUpper <> String.Empty Then
                                If column.DataMember.ToUpper.Contains(Me.ProjectEntityName.ToUpper & " " & Me.ProjectEntityName.ToUpper & "ID".ToUpper) Then
                                    boo = False
                                End If
                            End If



                            ' These internal activity properties (IDs, recurrence details,
                            ' pre-edit snapshots and change flags) are kept out of the available
                            ' list only. A visible one was already added to the visible list above
                            ' and stays there.
                            If column.DataMember.ToUpper.Contains("ACTIVITY PriorityId".ToUpper) Then
                                boo = False
                            End If

                            If column.DataMember.ToUpper.Contains("ACTIVITY AssociatedWith".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY AccessorActivityId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY AccessorId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY AccessorName".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ActivityId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ActivitySeriesAppliedId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY AlarmClearedDates".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY Attachment".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY CalendarAccessLevel".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ClearedDates".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY CoreFieldsChanged".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY CurrentStateCompanies".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY CurrentStateGroups".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY DataExchangeCreateDate".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY DataExchangeEditDate".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY DeletedDates".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY EmailBody".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY EmailSubject".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ExistsInDB".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ExternalId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY GCMembershipChanged".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY HiddenContactCount".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY InsertSeparateActivityPerContact".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY InvitationFieldsChanged".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsAlarmCleared".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsClearedWithHistory".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsDirty".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsEvent".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsFirstOccurrence".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsInvitationAcknowledged".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsLoggedUserAParticipant".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsLoggedUserOnlyParticipant".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsLoggedUserOrganizer".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsLoggedUsersInstance".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsOrganizersInstance".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY IsRecurEndless".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY MasterActivityId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY NewlyAddedUsers".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY NonCoreDirtyFieldCount".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY OrganizeUserId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditAlarmCleared".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditOccurEndTime".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditOccurTime".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditRecurSpec".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditScheduledWithContactId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PreEditStartTime".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY PrioritySortId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurChangeOption".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurDay".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurDayType".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurEndDate".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurFreq".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurModifier".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurMonth".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurPeriod".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurSourceActivityId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY RecurSpec".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY ScheduleFieldsChanged".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY SourceId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY StatusExceptions".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY TypeId".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY UniversalOccurenceDateChanged".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY UniversalOccurrenceDate".ToUpper) Then
                                boo = False
                            End If
                            If column.DataMember.ToUpper.Contains("ACTIVITY UpdateLinkedActivities".ToUpper) Then
                                boo = False
                            End If

                            ' boo stays True only if none of the patterns matched.
                            If boo = True Then
                                Me.mAvailableFields.Add(column)
                            End If

                        Else
                            Me.mAvailableFields.Add(column)
                        End If
                    End If
                End If
            Next

            ' Both list boxes are rebound last, so they and the Add and Remove buttons reflect the
            ' rebuilt data.
            FillAvailableList()
            FillVisibleList()

        Catch ex As Exception
            LogError.Write(ex, "PopulateListsSQL")
        End Try
    End Sub

    ''' <summary>
    ''' Enables each group of icon preview buttons only while its checkbox is ticked: type icons,
    ''' invitation-status icons, secondary icons, activity-series icons and project totals. Nothing
    ''' else changes here.
    ''' </summary>
    Private Sub SetIcons()

        Try

            Me.picbtnMeeting.Enabled = Me.UiChkIconTypes.Checked
            Me.picbtnCall.Enabled = Me.UiChkIconTypes.Checked
            Me.picbtnToDo.Enabled = Me.UiChkIconTypes.Checked

            Me.picbtnGreen.Enabled = Me.UiChkIconInvitations.Checked
            Me.picbtnOrange.Enabled = Me.UiChkIconInvitations.Checked
            Me.picbtnRed.Enabled = Me.UiChkIconInvitations.Checked

            Me.picbtnNotes.Enabled = Me.UiChkIconSecondary.Checked
            Me.picbtnRecurring.Enabled = Me.UiChkIconSecondary.Checked
            Me.picbtnAlarmed.Enabled = Me.UiChkIconSecondary.Checked

            Me.picbtnActivitySeries.Enabled = Me.UiChkIconActivitySeries.Checked
            Me.picbtnProject.Enabled = Me.UiChkIconProjectTotals.Checked

        Catch ex As Exception
            LogError.Write(ex, "SetIcons")
        End Try

    End Sub

    ''' <summary>
    ''' With refresh False the list box is not rebound, so the caller must call FillAvailableList
    ''' afterwards.
    ''' </summary>
    Private Sub AddAvailableField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        Me.mAvailableFields.Add(column)
        If refresh Then
            FillAvailableList()
        End If
    End Sub

    ''' <summary>
    ''' Re-sorts the available columns and rebinds lbAvail, then selects the first entry. Add is
    ''' enabled only when entries exist, and it is also disabled when the list field is Nothing,
    ''' because the box is then left empty.
    ''' </summary>
    Private Sub FillAvailableList()
        Try
            With lbAvail
                ' Clearing DataSource first makes the ListBox re-read the ArrayList. Assigning the
                ' same list object again would not show its changed contents.
                .DataSource = Nothing
                If mAvailableFields IsNot Nothing Then
                    ' The comparer uses invariant-culture comparison with StringSort, so the order
                    ' does not depend on the user's culture settings.
                    Dim comparer As Sorting.ColumnKeySort
                    comparer = New Sorting.ColumnKeySort( _
                        System.Globalization.CultureInfo.InvariantCulture.CompareInfo, _
                        System.Globalization.CompareOptions.StringSort)

                    mAvailableFields.Sort(comparer)

                    .DataSource = mAvailableFields
                    ' While any related entity is shown, entries display DataMember instead of
                    ' Caption. FillVisibleList tests the same six boxes, so both boxes switch
                    ' together; keep the two conditions alike.
                    If Me.chkShowContact.Checked = True Or Me.chkShowCompany.Checked = True Or Me.chkShowGroup.Checked = True Or Me.chkShowParent.Checked = True Or Me.chkShowOpps.Checked = True Or Me.chkShowHistory.Checked = True Then
                        .DisplayMember = "DataMember"
                    Else
                        .DisplayMember = "Caption"
                    End If
                End If

                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                    uiBtnAdd.Enabled = True
                Else
                    uiBtnAdd.Enabled = False
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsTaskList:FillAvailableList")
        End Try

    End Sub


    ''' <summary>
    ''' Appends a column at the end of the visible list, which makes it the last grid position once
    ''' saved.
    ''' </summary>
    Private Sub AddVisibleField(ByVal column As GridEXColumn, _
      ByVal refresh As Boolean)

        mVisibleFields.Add(column)
        If refresh Then
            FillVisibleList()
        End If
    End Sub

    ''' <summary>
    ''' Rebinds lbVisible without sorting, because the list order is the column order the user is
    ''' building. Remove is enabled only when entries exist.
    ''' </summary>
    Private Sub FillVisibleList()
        Try
            With lbVisible
                .DataSource = Nothing
                If mVisibleFields IsNot Nothing Then
                    .DataSource = mVisibleFields
                    If Me.chkShowContact.Checked = True Or Me.chkShowCompany.Checked = True Or Me.chkShowGroup.Checked = True Or Me.chkShowOpps.Checked = True Or Me.chkShowParent.Checked = True Or Me.chkShowHistory.Checked = True Then
                        .DisplayMember = "DataMember"
                    Else
                        .DisplayMember = "Caption"
                    End If
                End If
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                    uiBtnRemove.Enabled = True
                Else
                    uiBtnRemove.Enabled = False
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsTaskList:FillVisibleList")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the dialog's state back. Checkboxes are stored as "TRUE" or "FALSE", the label length
    ''' as the numeric control's value and the divider as the combo's text. Then every available
    ''' column is hidden, and every visible column is shown with Position set to its list index, so
    ''' [Subject, Date] gives Subject 0 and Date 1. It runs both on OK and on each related-entity
    ''' checkbox change.
    ''' </summary>
    Private Sub SaveSelectedFields()
        Try
            Cursor.Current = Cursors.WaitCursor

            If Me.PreferencesCVP IsNot Nothing Then
                Me.PreferencesCVP.SetValue("Schedule.ContactsDisplay", cmbContactsDisplay.SelectedItem)
                ' With no sort field chosen, an empty string is stored; otherwise the chosen
                ' contact field's display name is stored.
                If Me.cmbContactsSortOrder.SelectedItem Is Nothing Then
                    Me.PreferencesCVP.SetValue("Schedule.ContactsDisplayOrder", "")
                Else
                    Me.PreferencesCVP.SetValue("Schedule.ContactsDisplayOrder", CType(Me.cmbContactsSortOrder.SelectedItem, ObjectNamed).Name)
                End If
                Me.PreferencesCVP.SetValue("Schedule.DisplayIconsType", IIf(Me.UiChkIconTypes.Checked = True, "TRUE", "FALSE"))
                Me.PreferencesCVP.SetValue("Schedule.DisplayIconsInvitations", IIf(Me.UiChkIconInvitations.Checked = True, "TRUE", "FALSE"))
                Me.PreferencesCVP.SetValue("Schedule.DisplayIconsSecondary", IIf(Me.UiChkIconSecondary.Checked = True, "TRUE", "FALSE"))
                Me.PreferencesCVP.SetValue("Schedule.DisplayIconsActivitySeries", IIf(Me.UiChkIconActivitySeries.Checked = True, "TRUE", "FALSE"))
                Me.PreferencesCVP.SetValue("Schedule.DisplayIconProjectTotals", IIf(Me.UiChkIconProjectTotals.Checked = True, "TRUE", "FALSE"))

                Me.PreferencesCVP.SetValue("Schedule.HideMyName", IIf(Me.UiChkHideMyName.Checked = True, "TRUE", "FALSE"))

                Me.PreferencesCVP.SetValue("Schedule.FieldLabels", IIf(Me.UiChkFieldLabels.Checked = True, "TRUE", "FALSE"))
                Me.PreferencesCVP.SetValue("Schedule.FieldLabels.Length", Me.UiNumFieldLabelsLength.Value)
                Me.PreferencesCVP.SetValue("Schedule.EachFieldOnItsOwnLine", IIf(Me.UiChkEachFieldOnItsOwnLine.Checked = True, "TRUE", "FALSE"))

                Me.PreferencesCVP.SetValue("Schedule.CompressBlankFields", IIf(Me.uichkCompressBlanksFields.Checked = True, "TRUE", "FALSE"))

                Me.PreferencesCVP.SetValue("Schedule.FieldDivider", UiCboFieldDivider.Text)

            End If
            ' Columns in neither list, such as the ones never offered, keep their current Visible
            ' value and position.
            If mAvailableFields IsNot Nothing Then

                ' Set the visible value false for the unselected columns.
                For Each column As GridEXColumn In mAvailableFields
                    column.Visible = False
                Next
            End If

            If mVisibleFields IsNot Nothing Then
                Dim pos As Integer = 0
                ' Set the visible value true for the selected columns.

                For Each column As GridEXColumn In mVisibleFields
                    column.Visible = True
                    column.Position = pos
                    pos += 1
                Next
            End If


            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "SaveSelectedFields")
        End Try
    End Sub

#Region " EVENT HANDLERS "

    ''' <summary>
    ''' Fields on separate lines need no divider, so the divider controls are disabled in that
    ''' layout. Blank-field compression is offered only when each field has its own line. Like the
    ''' other option handlers, this enables OK once something changes.
    ''' </summary>
    Private Sub UiChkEachFieldOnItsOwnLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkEachFieldOnItsOwnLine.CheckedChanged
        Me.uiBtnOK.Enabled = True
        Me.UiCboFieldDivider.Enabled = Not Me.UiChkEachFieldOnItsOwnLine.Checked
        Me.lblFieldDivider.Enabled = Not Me.UiChkEachFieldOnItsOwnLine.Checked

        Me.uichkCompressBlanksFields.Enabled = Me.UiChkEachFieldOnItsOwnLine.Checked

    End Sub

    Private Sub UiCboFieldDivider_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCboFieldDivider.SelectedIndexChanged

        Me.uiBtnOK.Enabled = True

    End Sub

    Private Sub uichkCompressBlanks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uichkCompressBlanksFields.CheckedChanged
        Me.uiBtnOK.Enabled = True

    End Sub

    Private Sub cmbContactsDisplay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.uiBtnOK.Enabled = True

    End Sub

    ''' <summary>
    ''' Each related-entity box first commits the current picks to the grid and then rebuilds, so a
    ''' field moved into the visible list stays visible after the new entity's columns arrive.
    ''' Reversing the two calls would rebuild from the old Visible flags and drop those moves.
    ''' </summary>
    Private Sub chkShowContact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowContact.CheckedChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL()

    End Sub
    Private Sub chkShowCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowCompany.CheckedChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL()

    End Sub
    Private Sub chkShowGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGroup.CheckedChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL()

    End Sub

    Private Sub chkShowOpps_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowOpps.CheckedChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL()


    End Sub

    Private Sub chkShowHistory_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowHistory.CheckedChanged
        Me.SaveSelectedFields()
        Me.PopulateListsSQL()

    End Sub
    Private Sub chkShowParent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowParent.CheckedChanged

        Me.SaveSelectedFields()
        Me.PopulateListsSQL()
    End Sub

    ''' <summary>
    ''' Rebuilds the lists without saving first, so moves between the lists that have not been saved
    ''' are discarded.
    ''' </summary>
    Private Sub UiCboTableNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PopulateListsSQL()
    End Sub

    ''' <summary>
    ''' Enables OK and refreshes the icon previews, so the previews follow the icon checkboxes.
    ''' </summary>
    Private Sub UiChkIcons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.uiBtnOK.Enabled = True
        SetIcons()
    End Sub
    Private Sub UiChkHideMyName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.uiBtnOK.Enabled = True

    End Sub
    Private Sub UiChkFieldNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkFieldLabels.CheckedChanged
        Me.uiBtnOK.Enabled = True

    End Sub


    ''' <summary>
    ''' Move Up is enabled only when the selection is below the first row, and Move Down only when
    ''' it is above the last. The Move handlers depend on this to keep index plus or minus one
    ''' inside the list.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As System.Object, _
  ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            uiBtnMoveUp.Enabled = (lbVisible.SelectedIndex > 0)
            uiBtnMoveDown.Enabled = (lbVisible.SelectedIndex < _
              (lbVisible.Items.Count - 1))

            If lbVisible.SelectedIndex <> -1 Then
                Dim index As Integer = lbVisible.SelectedIndex
                Dim column As GridEXColumn = _
                  DirectCast(mVisibleFields(index), GridEXColumn)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Double-click reuses the Add button's logic and passes a Nothing sender, which that handler
    ''' does not read.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles lbVisible.DoubleClick

        uiBtnRemove_Click(Nothing, System.EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Moves the selected available column to the end of the visible list and selects it there. The
    ''' available list is rebuilt first, and its selection is then restored to the same row or the
    ''' last row: removing row 4 of 5 leaves 4 rows, so row 3 is selected. An empty list gets index
    ''' -1, which clears the selection.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click

        If lbAvail.SelectedIndex = -1 Then Return

        Dim index As Integer = lbAvail.SelectedIndex
        Dim add As GridEXColumn = DirectCast(lbAvail.SelectedItem, _
            GridEXColumn)

        mAvailableFields.Remove(add)
        FillAvailableList()

        AddVisibleField(add, True)
        lbVisible.SelectedIndex = lbVisible.Items.Count - 1

        ' Lock in same selected index if possible
        If index < lbAvail.Items.Count Then
            lbAvail.SelectedIndex = index
        Else
            lbAvail.SelectedIndex = (lbAvail.Items.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected visible column back into the available list, where it is re-sorted, and
    ''' keeps the visible selection on the same row or the new last row. Reading the column from
    ''' mVisibleFields by index works because lbVisible is bound to that list in the same order.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click

        If lbVisible.SelectedIndex = -1 Then Return
        Dim index As Integer = lbVisible.SelectedIndex
        Dim remove As GridEXColumn = _
          DirectCast(mVisibleFields(index), GridEXColumn)

        mVisibleFields.Remove(remove)
        FillVisibleList()

        AddAvailableField(remove, True)
        lbAvail.SelectedIndex = (lbAvail.Items.Count - 1)

        ' Lock in same selected index if possible
        If index < lbVisible.Items.Count Then
            lbVisible.SelectedIndex = index
        Else
            lbVisible.SelectedIndex = (lbVisible.Items.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected column with the one above it by removing and reinserting it: [A, B, C]
    ''' with C selected becomes [A, C, B] with row 1 selected. The grid does not change until
    ''' SaveSelectedFields runs.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click

        Dim index As Integer = lbVisible.SelectedIndex

        Dim column As GridEXColumn = _
          DirectCast(mVisibleFields(index), GridEXColumn)

        mVisibleFields.Remove(column)
        mVisibleFields.Insert((index - 1), column)

        FillVisibleList()
        lbVisible.SelectedIndex = (index - 1)
    End Sub

    ''' <summary>
    ''' Works the same way downwards: [A, B, C] with A selected becomes [B, A, C]. This handler has
    ''' no Try block, so it depends on the button enabling in lbVisible_SelectedIndexChanged to keep
    ''' the index in range.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click

        Dim index As Integer = lbVisible.SelectedIndex

        Dim column As GridEXColumn = _
          DirectCast(mVisibleFields(index), GridEXColumn)

        mVisibleFields.Remove(column)
        mVisibleFields.Insert((index + 1), column)

        FillVisibleList()
        lbVisible.SelectedIndex = (index + 1)
    End Sub

    ''' <summary>
    ''' Saves and then closes. Unlike Cancel, this writes the preferences and the column layout.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        SaveSelectedFields()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Closes without saving the lists or options. Column changes already written by a
    ''' related-entity checkbox stay on the grid.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the appearance dialog on the same grid. Dispose is called explicitly because a form
    ''' shown with ShowDialog is not disposed when it closes; errors are logged.
    ''' </summary>
    Private Sub UiBtnAppearance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAppearance.Click
        Try

            Dim AppearanceFrm As frmAppearancev5 = New frmAppearancev5()
            AppearanceFrm.Grid = Me.GridEx
            AppearanceFrm.ShowDialog()
            AppearanceFrm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "UsrGridEx:mnuActions_Appearances_click")
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the extra options panel and keeps the button caption in step with the panel's new
    ''' state.
    ''' </summary>
    Private Sub UiButton1_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnMoreOptions.Click

        Me.pnlOptions.Visible = Not Me.pnlOptions.Visible

        If Me.pnlOptions.Visible = True Then
            Me.uiBtnMoreOptions.Text = "Less Options"
        Else
            Me.uiBtnMoreOptions.Text = "More Options"
        End If

    End Sub

    ''' <summary>
    ''' The icon buttons only explain what each icon marks; clicking them changes no setting.
    ''' </summary>
    Private Sub picbtnCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnCall.Click
        MessageBox.Show("This icon will be placed on all activities of type 'Call'.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Sub

    Private Sub picbtnMeeting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnMeeting.Click
        MessageBox.Show("This icon will be placed on all activities of type 'Meeting'.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Sub

    Private Sub picbtnToDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnToDo.Click
        MessageBox.Show("This icon will be placed on all activities of type 'To-Do'.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Sub

    Private Sub picbtnGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnGreen.Click
        MessageBox.Show("This icon will be placed on all activities when all invitation have been accepted.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    Private Sub picbtnOrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnOrange.Click
        MessageBox.Show("This icon will be placed on all activities when partial invitation have been accepted.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    Private Sub picbtnRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnRed.Click
        MessageBox.Show("This icon will be placed on all activities when no invitation have been accepted.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    Private Sub picbtnNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnNotes.Click
        MessageBox.Show("This icon will be placed on all activities when there are notes in the details field.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    Private Sub picbtnRecurring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnRecurring.Click
        MessageBox.Show("This icon will be placed on all activities when all recurring activities.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    Private Sub picbtnAlarmed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbtnAlarmed.Click
        MessageBox.Show("This icon will be placed on all activities when all alarmed activities.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    ''' <summary>
    ''' Changing the contact sort order only enables OK; the choice is read when SaveSelectedFields
    ''' runs.
    ''' </summary>
    Private Sub cmbContactsSortOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbContactsSortOrder.SelectedIndexChanged
        Me.uiBtnOK.Enabled = True
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MessageBox.Show("This icon will be placed on all activities of type 'Custom'.", "Impact - Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub


#End Region

End Class
