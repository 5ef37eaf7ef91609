' Toolbar and context-menu handlers for the activity task list: they toggle grid display options,
' rebuild the schedule flyout, set which commands are enabled for the current selection, and
' create or bulk-change activities. SetMenuConditions holds all selection- and view-dependent menu
' state, and it runs each time the schedule menu pops up and after a view toggle. Every scheduling
' path follows the same order: resolve an activity type, read its edit style from the
' types/edit-forms dataset, apply the view-mode override, apply the Ctrl+Alt override, create the
' activity, then refresh the list. The bulk-change handlers place their work between
' SuspendNotification and ResumeNotification, with the resume call in a Finally block. Toggle
' states are kept in preferences as the strings "TRUE" and "FALSE".
Option Explicit On

Imports System.Collections.Generic
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Framework
Imports Act.Framework.Collaboration
Imports Act.Framework.Activities
Imports Act.Framework.MutableEntities

Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Act.Shared.Collections
Imports Act.Framework.Relationships
Imports Act.Framework.Collections
Imports Gallanex.Common.GridEx
Imports Janus.Windows.UI.Tab
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.ComponentModel

Imports DevExpress.XtraGauges.Core.Model
Imports System.IO
Imports Microsoft.VisualBasic.MyServices
Imports Act.Framework.CalendarDelegates
Imports Janus.Windows.UI.CommandBars
Imports System.Linq
Imports Act.Framework.Base
Imports Act.Framework.Contacts
Imports System.Runtime.InteropServices

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl


#Region "Toolbar Event Handlers & Supporting Methods"

    ''' <summary>
    ''' Flips the grid's group-by box between shown and hidden. Any exception is logged and not
    ''' rethrown, so a failed click leaves the grid as it was.
    ''' </summary>
    Private Sub mnuHeader_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuHeader.Click
        Try
            Me.usrGridEXActivities.GridExActivities.GroupByBoxVisible = Not Me.usrGridEXActivities.GridExActivities.GroupByBoxVisible
        Catch ex As System.Exception
            LogError.Write(ex, "UsrTasksGridEx:mnuHeader_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The grid has separate expand calls for each view. Table view expands its groups, and every
    ''' other view (card view) expands its cards.
    ''' </summary>
    Private Sub mnuExpand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExpand.Click
        If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView Then

            Me.usrGridEXActivities.GridExActivities.ExpandGroups()
        Else
            Me.usrGridEXActivities.GridExActivities.ExpandCards()
        End If
    End Sub

    ''' <summary>
    ''' Works like mnuExpand_Click, but collapses: groups in table view and cards in every other
    ''' view.
    ''' </summary>
    Private Sub mnuCollapse_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuCollapse.Click
        If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView Then
            Me.usrGridEXActivities.GridExActivities.CollapseGroups()
        Else
            Me.usrGridEXActivities.GridExActivities.CollapseCards()
        End If
    End Sub

    Private Sub mnuResetPanels_click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuResetPanels.Click
        ' Each view mode has its own factory layout file, named by EntityViewMode.ToString. If
        ' that file is missing, the click does nothing and shows no message.
        If File.Exists(PreferencesTLP.xmlFileNamePanelLayoutFactory(Me.EntityViewMode.ToString)) Then
            PanelFunctions.PanelLoadLayouts(PreferencesTLP.xmlFileNamePanelLayoutFactory(Me.EntityViewMode.ToString), Me.UiPanelManager1)
            MessageBox.Show("The panels at the bottom of the list have been reset to the default positions.", "I-Tasks/Activities", MessageBoxButtons.OK)
        End If
    End Sub

    Friend Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuHelp.Click
        Me.OpenHelp()
    End Sub

    Friend Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuAbout.Click

    End Sub

    ''' <summary>
    ''' Rebuilds the schedule flyout and sets the captions and enabled state of the activity
    ''' commands for the current grid selection. This runs on every popup and after view toggles, so
    ''' it starts by clearing the flyout's command collection, which keeps items from being added
    ''' twice. Exceptions are logged and swallowed, and any commands changed before the failure keep
    ''' their new state.
    ''' </summary>
    Friend Sub SetMenuConditions()

        Try
            ' Setup Schedule Menu

            ' Setup Schedule Flyout Menu
            ' ==========================
            Me.tbACT_Schedule.Commands.Clear()
            ' The flyout is built in this order: series command, separator, one command per
            ' activity type, separator, then "Multiple Activities...".
            Me.tbACT_Schedule.Commands.Add(Me.mnuACT_Schedule_Series)
            Dim SecondSeparator As New Janus.Windows.UI.CommandBars.UICommand
            SecondSeparator.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
            Me.tbACT_Schedule.Commands.Add(SecondSeparator)

            ' Add Separator after core ActivityTypes
            ' ======================================
            Dim DynamicActivityTypes As ActivityType() = HostFramework.Activities.GetActivityTypes(False)
            ' A single separator is added just before the first type whose IsCustom is true. If
            ' there are no custom types, no separator is added. Types that come after it get no
            ' further separators, whether they are custom or not.
            Dim AddedSeparator As Boolean = False
            For Each typ As ActivityType In DynamicActivityTypes
                Dim u As New UICommand()
                u.Text = typ.Name
                ' TagString holds the type name, so the shared click handler can look the type up
                ' by name.
                u.TagString = typ.Name
                ' Each rebuild gives every dynamic command a fresh GUID key, so no two commands
                ' share a key, even when two types have the same name.
                u.Key = Guid.NewGuid.ToString
                u.Image = typ.Image
                If (Not AddedSeparator) And typ.IsCustom Then
                    AddedSeparator = True
                    Dim DynamicSeparator As New Janus.Windows.UI.CommandBars.UICommand
                    DynamicSeparator.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
                    Me.tbACT_Schedule.Commands.Add(DynamicSeparator)
                End If
                Me.tbACT_Schedule.Commands.Add(u)
                ' All type commands share one handler, which tells them apart by TagString.
                AddHandler u.Click, AddressOf mnuACT_ScheduleCustom_Click
            Next typ
            '============================
            Dim ThirdSeparator As New Janus.Windows.UI.CommandBars.UICommand
            ThirdSeparator.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
            Me.tbACT_Schedule.Commands.Add(ThirdSeparator)


            Dim u2 As New UICommand
            u2.Text = "Multiple Activities..."
            u2.TagString = "Multiple Activities..."
            u2.Key = Guid.NewGuid.ToString
            Me.tbACT_Schedule.Commands.Add(u2)
            AddHandler u2.Click, AddressOf mnuACT_ScheduleMultiple_Click

            ' The selection count sets the enabled state. Zero selected items disables the row
            ' commands, and one or more enables them. Every branch resets the captions to
            ' "Clear"/"Delete", and the 1 and Else branches set identical states.
            Select Case Me.usrGridEXActivities.GridExActivities.SelectedItems.Count
                Case 0
                    Me.mnuClose.Text = "Clear"
                    Me.mnuClose.ToolTipText = "Clear"
                    Me.mnuErase.Text = "Delete"
                    Me.mnuErase.ToolTipText = "Delete"
                    Me.mnuClose.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuErase.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuACT_Goto_contact.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuACT_ViewDetails.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuACT_Send_activity_email.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuACT_Reschedule.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuACT_ReAssignUser.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Case 1
                    Me.mnuClose.Text = "Clear"
                    Me.mnuClose.ToolTipText = "Clear"
                    Me.mnuErase.Text = "Delete"
                    Me.mnuErase.ToolTipText = "Delete"
                    Me.mnuClose.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuErase.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_Goto_contact.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_ViewDetails.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_Send_activity_email.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_Reschedule.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_ReAssignUser.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Case Else
                    Me.mnuClose.Text = "Clear"
                    Me.mnuClose.ToolTipText = "Clear"
                    Me.mnuErase.Text = "Delete"
                    Me.mnuErase.ToolTipText = "Delete"
                    Me.mnuClose.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuErase.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_Goto_contact.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_ViewDetails.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_Send_activity_email.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_Reschedule.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuACT_ReAssignUser.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End Select

            ' The open-parent command is enabled only when a project entity manager exists and the
            ' first selected activity is attached to a project.
            If Me.usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                Me.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Try
                    If EntityManagerProject IsNot Nothing Then
                        Dim tmpAct As Act.Framework.Activities.Activity = Nothing
                        ' The activity object comes from the "ACTActivity" column of the first
                        ' selected row's data row, and any other selected rows are ignored. If the
                        ' cell holds Nothing, the Enabled value set on an earlier call stays as it
                        ' was.
                        tmpAct = CType(Me.usrGridEXActivities.GridExActivities.SelectedItems(0).GetRow.DataRow.Item("ACTActivity"), Act.Framework.Activities.Activity)
                        If tmpAct IsNot Nothing Then

                            If CustomSubEntityRelations.isActivityAttachedToProject(HostApplication, HostFramework, Me.EntityDataMode, tmpAct, EntityManagerProject, EntityManagerRelation) Then

                                Me.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True

                            Else
                                Me.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                        End If
                        ' Both captions come from the managed entity's name passed through
                        ' ProperCase, so they follow whatever the project entity is called.
                        Me.mnuOpenParent.Text = "Open " & Gallanex.Common.Utilities.Strings.ProperCase(CType(EntityManagerProject, CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name)
                        Me.mnuAttachToProject.Text = Gallanex.Common.Utilities.Strings.ProperCase(CType(EntityManagerProject, CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name) & "..."
                    Else
                        Me.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "mnuOpenParent.Enabled")
                End Try
            End If

            ' Setup View Mode
            ' ===============
            If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView Then
                Me.mnuACT_viewCardStyle.Text = "Table Style"
            Else
                Me.mnuACT_viewCardStyle.Text = "Card Style"
            End If

            ' Setup Toolbar
            ' =============
            If PreferencesTLP.GetValue("Toolbar.Visible") = "TRUE" Then
                Me.mnuACT_viewToolbar.Text = "Hide Toolbar"
            Else
                Me.mnuACT_viewToolbar.Text = "Show Toolbar"
            End If

            ' AutoHide set to True means the filter panels are collapsed, so the caption offers to
            ' show them.
            If Me.UiPanelGroup2.AutoHide = True Then
                Me.mnuACT_viewFilterPanel.Text = "Show Filter Panels"
            Else
                Me.mnuACT_viewFilterPanel.Text = "Hide Filter Panels"
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditions")
        End Try
    End Sub

    ''' <summary>
    ''' Switches between card and table view, then rebuilds the menu so the caption names the other
    ''' view.
    ''' </summary>
    Private Sub mnuACT_viewCardStyle_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewCardStyle.Click
        If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView Then
            Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView
        Else
            Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView
        End If
        SetMenuConditions()

    End Sub

    Private Sub mnuACT_viewToolbar_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewToolbar.Click
        Try
            ' The new visibility comes from the stored preference, not from the control's current
            ' Visible value. For example, a stored "TRUE" gives tbVisible = False, which hides the
            ' toolbar and stores "FALSE".
            Dim tbVisible As Boolean = PreferencesTLP.GetValue("Toolbar.Visible") <> "TRUE"
            ' The cast to Control gives access to the Visible property.
            CType(Me.uiTaskListToolbarExtended, System.Windows.Forms.Control).Visible = tbVisible
            PreferencesTLP.SetValue("Toolbar.Visible", If(tbVisible, "TRUE", "FALSE"))
        Catch ex As Exception
            LogError.Write(ex, "mnuACT_viewToolbar_Click")
        End Try

    End Sub

    Private Sub mnuACT_viewFilterPanel_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_viewFilterPanel.Click
        ' Only AutoHide is flipped here; the menu caption updates the next time SetMenuConditions
        ' runs.
        Me.UiPanelGroup2.AutoHide = Not Me.UiPanelGroup2.AutoHide
    End Sub

    ''' <summary>
    ''' The grid's current AllowEdit value, not the "EditSwitch" preference, decides which way this
    ''' toggles. Both the menu command and the mode command get the same image index, and the new
    ''' state is saved as "EditSwitch".
    ''' </summary>
    Private Sub ToggleEditMode()
        If Me.usrGridEXActivities.GridExActivities.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False Then
            Gridex_AllowEdit("TRUE")
            Me.mnuACT_editMode.ImageIndex = 83
            Me.mnuModes.ImageIndex = 83
            PreferencesTLP.SetValue("EditSwitch", "TRUE")
        Else
            Gridex_AllowEdit("FALSE")
            Me.mnuACT_editMode.ImageIndex = 84
            Me.mnuModes.ImageIndex = 84
            PreferencesTLP.SetValue("EditSwitch", "FALSE")
        End If
    End Sub
    Private Sub mnuACT_editMode_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuModes.Click, mnuACT_editMode.Click
    End Sub

    ''' <summary>
    ''' The "TagModeSwitch" preference decides the direction. Only exactly "FALSE" turns tag mode
    ''' on; any other value, including an unset one, turns it off. Turning it on allows row deletion
    ''' in the grid and shows the tag panel.
    ''' </summary>
    Private Sub ToggleTagMode()
        If PreferencesTLP.GetValue("TagModeSwitch") = "FALSE" Then
            Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            Me.PanelTagMode.Visible = True
            Me.mnuACT_TagMode.ImageIndex = 85
            Me.mnuACT_TagMode.ToolTipText = "Turn Tag Mode OFF"
            PreferencesTLP.SetValue("TagModeSwitch", "TRUE")
        Else
            Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            Me.PanelTagMode.Visible = False
            Me.mnuACT_TagMode.ImageIndex = 86
            Me.mnuACT_TagMode.ToolTipText = "Turn Tag Mode ON"
            PreferencesTLP.SetValue("TagModeSwitch", "FALSE")
        End If
    End Sub
    Private Sub mnuACT_TagMode_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_TagMode.Click
    End Sub

    ''' <summary>
    ''' The menu is rebuilt on every popup so that the activity types and selection-dependent states
    ''' are current when the user sees them.
    ''' </summary>
    Private Sub tbACT_Schedule_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles tbACT_Schedule.Popup

        SetMenuConditions()

    End Sub


    ''' <summary>
    ''' Schedules a series starting at today's date with the time part dropped (Now.Date). Without a
    ''' host application the click does nothing.
    ''' </summary>
    Friend Sub mnuACT_Schedule_Series_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Series.Click
        If Not HostApplication Is Nothing Then
            HostApplication.UIActivityManager.ScheduleActivitySeries(Now.Date)
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for the dynamic type commands and for tbACT_Schedule_Click. It finds the
    ''' activity type from the sender's TagString, picks the edit style, creates the activity
    ''' through a route chosen by view mode and tab mode, and then refreshes the list.
    ''' </summary>
    Private Sub mnuACT_ScheduleCustom_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ' The context menu is closed before any dialog that the scheduling step may open.
        ContextMenuACT.Close()
        Try


            ' Get The Activity Type
            ' =====================
            Dim t As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId((CType(HostFramework.Contacts.GetMyRecord, MutableEntity)).ID)

            Dim tmpACT As ActivityType = Nothing
            If Not sender.TagString Is Nothing Then
                tmpACT = CType(HostFramework.Activities.GetActivityType(sender.TagString), ActivityType)
            End If
            ' Falls back to type 1 when the sender has no tag or when the name does not match any
            ' type.
            If tmpACT Is Nothing Then
                tmpACT = HostFramework.Activities.GetActivityType(1) ' Meeting
            End If

            ' Prepare Edit Style
            ' ==================
            Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(CType(Me.odsTypesEditForms, DataSet), tmpACT.Name)

            ' Example: the dataset gives style 0 and the view is ActivitiesByProject, so the style
            ' becomes 1; if Ctrl+Alt is also held, it goes back to 0.
            If Me.EntityViewMode = EntityViewMode.ActivitiesByKonkat Or Me.EntityViewMode = EntityViewMode.ActivitiesByProject Then
                EditStyle = 1
            End If
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                EditStyle = 0
            End If

            ' Schedule Item
            ' =============
            If EntityViewMode = EntityViewMode.ActivitiesByCompany Then
                Select Case EntityTabMode
                    Case 4 ' Company
                        HostApplication.UIActivityManager.ScheduleNewActivityForCompany(tmpACT, HostApplication.ApplicationState.CurrentCompany)
                    Case 1 ' Contacts
                        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, tmpACT, EditStyle, Me.EntityManagerExtended, EntityManagerRelation)
                    Case 2 ' Groups
                        HostApplication.UIActivityManager.ScheduleNewActivityForGroup(tmpACT, HostApplication.ApplicationState.CurrentGroup)
                    Case 8
                        ' Opportunity
                        ' ===========
                        HostApplication.UIActivityManager.ScheduleNewActivityFromOpportunity(tmpACT, HostApplication.ApplicationState.CurrentOpportunity)
                    Case 3
                        '     Project
                        ' ==========
                End Select
            ElseIf Me.EntityViewMode = EntityViewMode.ActivitiesByContact Then
                ' In contact view, AttachedtoCurrentContact chooses the plain NewActivity call.
                ' Otherwise the activity is created with an explicit list of attached contacts.
                If AttachedtoCurrentContact Then
                    Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, tmpACT, EditStyle, Me.EntityManagerExtended, EntityManagerRelation)
                Else

                    Dim manager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                    Dim currentCustomSubEntity As CustomSubEntityGallanex = Nothing
                    ' The parent custom sub-entity is found by ParentEntityName, which picks the
                    ' manager, and ParentEntityID, which picks the entity.
                    manager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, ParentEntityName)
                    currentCustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(ParentEntityID, manager)
                    ' add attachedTo component
                    Dim tmpPattachedTo As ContactList = Nothing
                    ' When "Activity.AttachCurrentContact" is "TRUE", the attached list holds only
                    ' the current contact. Otherwise it holds the contacts of the parent
                    ' sub-entity found above.
                    If Preferences.GetValue("Activity.AttachCurrentContact") = "TRUE" Then
                        tmpPattachedTo = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                    Else
                        If Preferences.GetValue("Activity.AttachCurrentContact") = "TRUE" Then
                            tmpPattachedTo = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                        Else
                            tmpPattachedTo = CType(currentCustomSubEntity, Act.Framework.CustomEntities.CustomSubEntity).GetContacts(Nothing)
                        End If
                    End If
                    ' This overload takes the extra contact-list argument, which attaches the new
                    ' activity to those contacts.
                    Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, tmpACT, EditStyle, Me.EntityManagerExtended, EntityManagerRelation, tmpPattachedTo)
                End If


            Else
                Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, tmpACT, EditStyle, Me.EntityManagerExtended, EntityManagerRelation)
            End If
            ' The refresh runs after every branch, including the branches that created nothing.
            RefreshTaskList()

        Catch ex As System.Exception
            LogError.Write(ex, "mnuACT_ScheduleCustom_Click")
        End Try


    End Sub


    ''' <summary>
    ''' Opens the multiple-activities dialog. Host application handlers are detached while the modal
    ''' dialog is open and reattached once it closes, so host events raised during the dialog don't
    ''' reach this control; one refresh then follows.
    ''' </summary>
    Private Sub mnuACT_ScheduleMultiple_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ContextMenuACT.Close()
        Try
            RemoveHostAppplicationHandlers()
            ' The Using block disposes the dialog after ShowDialog returns.
            Using AC As New frmActivitesMultiple(HostApplication, HostFramework)
                AC.ShowDialog()
            End Using
            AddHostAppplicationHandlers()
            RefreshTaskList()
        Catch ex As System.Exception
            LogError.Write(ex, "mnuACT_ScheduleMultiple_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Clicking the schedule button itself uses the sender's Text as the type name. If that names a
    ''' type, the Text is copied into TagString so the custom handler can resolve it; otherwise the
    ''' meeting handler runs.
    ''' </summary>
    Friend Sub tbACT_Schedule_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles tbACT_Schedule.Click
        Dim tmpACT As ActivityType = HostFramework.Activities.GetActivityType(CType(sender, Janus.Windows.UI.CommandBars.UICommand).Text)
        If tmpACT Is Nothing Then
            mnuACT_Schedule_Meeting_Click(sender, e)
        Else
            CType(sender, Janus.Windows.UI.CommandBars.UICommand).TagString = CType(sender, Janus.Windows.UI.CommandBars.UICommand).Text
            mnuACT_ScheduleCustom_Click(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' The fixed-type handlers repeat the edit-style sequence for a hard-coded type index. They
    ''' always create through NewActivity, with no company or contact routing, and they refresh
    ''' afterwards.
    ''' </summary>
    Friend Sub mnuACT_Schedule_Call_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Call.Click
        Dim ACT As ActivityType = HostFramework.Activities.GetActivityType(0)
        Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(CType(Me.odsTypesEditForms, DataSet), ACT.Name)

        If Me.EntityViewMode = EntityViewMode.ActivitiesByKonkat Or Me.EntityViewMode = EntityViewMode.ActivitiesByProject Then
            EditStyle = 1
        End If
        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
            EditStyle = 0
        End If

        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, ACT, EditStyle, Me.EntityManagerExtended, EntityManagerRelation)
        RefreshTaskList()

    End Sub
    ''' <summary>
    ''' Uses type index 1, the same type the custom handler falls back to.
    ''' </summary>
    Friend Sub mnuACT_Schedule_Meeting_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_Meeting.Click
        Dim ACT As ActivityType = HostFramework.Activities.GetActivityType(1)
        Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(CType(Me.odsTypesEditForms, DataSet), ACT.Name)

        If Me.EntityViewMode = EntityViewMode.ActivitiesByKonkat Or Me.EntityViewMode = EntityViewMode.ActivitiesByProject Then
            EditStyle = 1
        End If
        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
            EditStyle = 0
        End If
        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, ACT, EditStyle, Me.EntityManagerExtended, EntityManagerRelation)
        RefreshTaskList()

    End Sub
    ''' <summary>
    ''' Same sequence as the other fixed-type handlers, for type index 2.
    ''' </summary>
    Friend Sub mnuACT_Schedule_todo_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_todo.Click
        Dim ACT As ActivityType = HostFramework.Activities.GetActivityType(2)
        Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(CType(Me.odsTypesEditForms, DataSet), ACT.Name)

        If Me.EntityViewMode = EntityViewMode.ActivitiesByKonkat Or Me.EntityViewMode = EntityViewMode.ActivitiesByProject Then
            EditStyle = 1
        End If
        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
            EditStyle = 0
        End If

        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, ACT, EditStyle, Me.EntityManagerExtended, EntityManagerRelation)
        RefreshTaskList()

    End Sub
    ''' <summary>
    ''' Same sequence as the other fixed-type handlers, for type index 0.
    ''' </summary>
    Friend Sub mnuACT_Schedule_other_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Schedule_other.Click
        Dim ACT As ActivityType = HostFramework.Activities.GetActivityType(0)
        Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(CType(Me.odsTypesEditForms, DataSet), ACT.Name)

        If Me.EntityViewMode = EntityViewMode.ActivitiesByKonkat Or Me.EntityViewMode = EntityViewMode.ActivitiesByProject Then
            EditStyle = 1
        End If
        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
            EditStyle = 0
        End If

        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, ACT, EditStyle, Me.EntityManagerExtended, EntityManagerRelation)
        RefreshTaskList()

    End Sub

    ''' <summary>
    ''' Applies a bulk change to the selected grid rows. Host notifications are suspended during the
    ''' change and resumed in Finally, even when the change or the refresh throws. SkipRefresh is
    ''' reset before RefreshTaskListPlus is called, so the refresh sees False.
    ''' </summary>
    Private Sub MnuChangePriority_Click(sender As Object, e As CommandEventArgs) Handles MnuChangePriority.Click
        Try
            Me.HostFramework.Activities.SuspendNotification()
            ' The "PRIORITY" argument tells the shared change routine which field to change.
            Gallanex.Common.Classes.Activities.ChangeActivities(Me.HostApplication, Me.HostFramework, Me.usrGridEXActivities.GridExActivities, "PRIORITY")
            Me.SkipRefresh = False
            RefreshTaskListPlus()
        Catch ex As System.Exception
            LogError.Write(ex, "MnuChangePriority_Click")
        Finally
            Me.HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

    Private Sub mnuChangeType_Click(sender As Object, e As CommandEventArgs) Handles mnuChangeType.Click
        Try
            Me.HostFramework.Activities.SuspendNotification()
            ' The "TYPE" argument selects the activity-type change in the shared routine.
            Gallanex.Common.Classes.Activities.ChangeActivities(Me.HostApplication, Me.HostFramework, Me.usrGridEXActivities.GridExActivities, "TYPE")
            Me.SkipRefresh = False
            RefreshTaskListPlus()
        Catch ex As System.Exception
            LogError.Write(ex, "mnuChangeType_Click")
        Finally
            Me.HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

    Private Sub mnuChangeRegarding_Click(sender As Object, e As CommandEventArgs) Handles mnuChangeRegarding.Click
        Try
            Me.HostFramework.Activities.SuspendNotification()
            ' Passes an empty mode string, which is the same call openReplace makes.
            Gallanex.Common.Classes.Activities.ChangeActivities(Me.HostApplication, Me.HostFramework, Me.usrGridEXActivities.GridExActivities, "")
            Me.SkipRefresh = False
            RefreshTaskListPlus()
        Catch ex As System.Exception
            LogError.Write(ex, "mnuChangeRegarding_Click")
        Finally
            Me.HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

    ''' <summary>
    ''' Makes the same call as mnuChangeRegarding_Click but logs under its own name.
    ''' </summary>
    Private Sub openReplace()
        Try
            Me.HostFramework.Activities.SuspendNotification()
            Gallanex.Common.Classes.Activities.ChangeActivities(Me.HostApplication, Me.HostFramework, Me.usrGridEXActivities.GridExActivities, "")
            Me.SkipRefresh = False
            RefreshTaskListPlus()
        Catch ex As System.Exception
            LogError.Write(ex, "openReplace")
        Finally
            Me.HostFramework.Activities.ResumeNotification()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other bulk handlers, this one does not reset SkipRefresh before refreshing. Its
    ''' errors are logged under "mnuACT_Reschedule_Click", so search the logs for that name.
    ''' </summary>
    Private Sub OpenReschedule()
        Try
            Me.HostFramework.Activities.SuspendNotification()
            Gallanex.Common.Classes.Activities.RescheduleActivities(Me.HostFramework, Me.usrGridEXActivities.GridExActivities)
            RefreshTaskListPlus()
        Catch ex As System.Exception
            LogError.Write(ex, "mnuACT_Reschedule_Click")
        Finally
            Me.HostFramework.Activities.ResumeNotification()
        End Try
    End Sub
    ''' <summary>
    ''' Reassigns the selected activities using the same suspend, change, reset, refresh and resume
    ''' order. Its errors are logged under "mnuACT_ReAssignUser_Click".
    ''' </summary>
    Private Sub OpenReassign()
        Try
            Me.HostFramework.Activities.SuspendNotification()
            Gallanex.Common.Classes.Activities.ReassignActivity(Me.HostFramework, Me.usrGridEXActivities.GridExActivities)
            Me.SkipRefresh = False
            RefreshTaskListPlus()
        Catch ex As System.Exception
            LogError.Write(ex, "mnuACT_ReAssignUser_Click")
        Finally
            Me.HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

#End Region


End Class
