' Keeps a host record's linked activities and their totals in step with the application's activity
' events, and shows them in an embedded task list view. Assigning HostFramework hides the
' control's own command bars and grid and docks one task list view in their place. Assigning
' EntityBindingSource then calls Addhandlers, which subscribes to the binding source, the edit
' form's open and close events, the shared window hook and the framework's activity events. Each
' activity handler writes the extended fields, recomputes totals against the binding source's
' current record, then calls RefreshUI. HostFramework must be set before EntityBindingSource,
' because Addhandlers and Removehandlers read HostFramework.Activities.
Imports Gallanex.Common.Utilities
Imports EnumExplorer.SystemClasses
Imports Gallanex.UI.Toolkit.HookForms
Imports Act.UI
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Data
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Events
Imports Act.Framework.Activities
Imports Gallanex.Common.Views
Imports System.IO
Imports Gallanex.Common.Database

Namespace CustomControls
Partial Public Class AttachedToActivity
    Inherits System.Windows.Forms.UserControl

#Region " Enums "

#End Region

#Region " Shared Variables "

#End Region

#Region " Variables "

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Raised by the binding source when its current record changes or is edited; the binding
    ''' source itself is passed on to RefreshUI as the sender.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' The setter hides the built-in command bars, rebars and grid every time, but creates the task
    ''' list view only when none exists yet. A later assignment therefore replaces the framework
    ''' reference while keeping the view built with the first framework.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
            Me.UiCommandBar2.Visible = False
            Me.UiCommandBar1.Visible = False
            Me.BottomRebar1.Visible = False
            Me.LeftRebar1.Visible = False
            Me.RightRebar1.Visible = False
            Me.TopRebar1.Visible = False
            Me.UiCommandManager1.CommandBars.Clear()
            Me.GridExActivities.Visible = False
            If UsrViewTaskList Is Nothing Then
                'Attached to the control name so that the view in the task may be different from the one which is being shared
                Me.UsrViewTaskList = New Gallanex.Common.Views.UsrViewTaskList(CommonPlugin.ACTAPP, HostFramework, GallanexEnumorators.EntityViewMode.FullWindow, GallanexEnumorators.EntityTabMode.tpTabsInDialog, "\" & Me.Name & "\" & "")
                Me.Controls.Add(UsrViewTaskList)
                Me.UsrViewTaskList.Dock = System.Windows.Forms.DockStyle.Fill
                Me.UsrViewTaskList.Visible = True
                Me.UsrViewTaskList.Focus()
            End If

        End Set
    End Property


    ''' <summary>
    ''' The type converter gives the designer's property grid its list of values; the setter itself
    ''' only stores the string.
    ''' </summary>
    <Category("ACT!")> _
    <Browsable(True)> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Only a non-Nothing manager triggers a refresh; assigning Nothing leaves the
            ' displayed data as it was.
            If Not value Is Nothing Then RefreshUI(Nothing)
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Handlers are detached from the old source before the field is replaced, so the old
            ' source stops raising EntityChanged. Assigning Nothing ends here with everything
            ' unsubscribed.
            If Not _EntityBindingSource Is Nothing Then Removehandlers()
            _EntityBindingSource = value
            If value Is Nothing = False Then
                ' Needs HostFramework to be set already, because Addhandlers subscribes to
                ' HostFramework.Activities.
                Addhandlers()
            ElseIf Not _EntityBindingSource Is Nothing Then
                Removehandlers()
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Reads straight through to EntityDescriptor, so EntityDescriptor must be assigned
            ' before this is used.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' The event argument is a template carrying the new activity's id. The stored Activity is
    ''' fetched by that id, and when no activity comes back the handler does nothing further.
    ''' </summary>
    Private Sub ACTAPP_CreateActivityComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)
        Try
            Dim _impact = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            Dim ProjectActivity As Act.Framework.Activities.Activity = Nothing
            ProjectActivity = Activities.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, CType(2, Act.Framework.Activities.FirstInstanceRestriction), True)
            If Not ProjectActivity Is Nothing Then
                UpdateActivityExtendedFields(HostFramework, GallanexEnumorators.EntityDataMode.SingleEntityMode, ProjectActivity)
                If True Then
                    ' Links the activity to the binding source's current record by its ID and the
                    ' managed entity name in upper case, so a current record must exist at this
                    ' point.
                    CustomSubEntityRelations.setActivityAttachedToProject(HostFramework, GallanexEnumorators.EntityDataMode.SingleEntityMode, _
                                                                          ProjectActivity, EntityBindingSource.Current.ID, CType(EntityManager, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name.ToUpper)
                Else
                    CustomSubEntityRelations.setActivityAttachedToProject(HostFramework, GallanexEnumorators.EntityDataMode.SingleEntityMode, _
                                                                          ProjectActivity, UsrViewTaskList.ParentEntityID, UsrViewTaskList.ParentEntityName)
                End If

                ' Totals are recomputed only after the extended fields and the relation have been
                ' written, and RefreshUI runs last so the view reflects all three writes.
                UpdateActivitiesProjectTotals(HostFramework, ProjectActivity, EntityManagerExtended, EntityManagerRelation)
                RefreshUI(Me)
            End If
        Catch ex As Exception
            ' Any failure in the sequence is logged and the rest of the sequence is skipped,
            ' including the refresh.
            LogError.Write(ex, "AttachedtoActivity:CreateActivityComplete")
        End Try
    End Sub


    ''' <summary>
    ''' Updates, clears and unclears all share one path: extended fields, totals, refresh. No
    ''' relation is rewritten, so the activity keeps the record link it already had.
    ''' </summary>
    Private Sub ACTAPP_UpdateActivityComplete(ByVal cActivity As Act.Framework.Activities.IActivity)
        UpdateActivityComplete(cActivity)
    End Sub

    Private Sub UpdateActivityComplete(ByVal cActivity As Act.Framework.Activities.IActivity)
        Try
            Dim _impact = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            UpdateActivityExtendedFields(HostFramework, GallanexEnumorators.EntityDataMode.SingleEntityMode, cActivity)
            UpdateActivitiesProjectTotals(HostFramework, cActivity, EntityManagerExtended, EntityManagerRelation)
            RefreshUI(Me)
        Catch ex As Exception
            LogError.Write(ex, "AttachedtoActivity:ACTAPP_UpdateActivityComplete")
        End Try
    End Sub

    ''' <summary>
    ''' Deletion gives only the activity key, so the remaining instances are queried by that id. If
    ''' at least one remains, the first is used to recompute totals. If none remain, neither totals
    ''' nor the view are updated here.
    ''' </summary>
    Private Sub ACTAPP_DeleteActivityComplete(ByVal activityKey As System.Guid, ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal isRecurring As Boolean)
        Try
            Dim _activitylist As Act.Framework.Activities.ActivityList = Nothing
            ' The query takes an array of ids, so a one-element array is built around the single
            ' key.
            Dim _activityID(0) As Guid
            _activityID(0) = activityKey
            _activitylist = HostFramework.Activities.GetActivityInstancesByActivityId(_activityID)
            If _activitylist.Count > 0 Then
                UpdateActivitiesProjectTotals(HostFramework, _activitylist(0), EntityManagerExtended, EntityManagerRelation)
                RefreshUI(Me)
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachedtoActivity:ACTAPP_DeleteActivityComplete")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as UpdateActivityComplete, repeated inline with its own log label.
    ''' </summary>
    Private Sub ACTAPP_ActivityCleared(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            Dim _impact = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            UpdateActivityExtendedFields(HostFramework, GallanexEnumorators.EntityDataMode.SingleEntityMode, Activity)
            UpdateActivitiesProjectTotals(HostFramework, Activity, EntityManagerExtended, EntityManagerRelation)
            RefreshUI(Me)
        Catch ex As Exception
            LogError.Write(ex, "AttachedtoActivity:ACTAPP_ActivityCleared")
        End Try
    End Sub

    Private Sub ACTAPP_ActivityUnCleared(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            Dim _impact = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            UpdateActivityExtendedFields(HostFramework, GallanexEnumorators.EntityDataMode.SingleEntityMode, Activity)
            UpdateActivitiesProjectTotals(HostFramework, Activity, EntityManagerExtended, EntityManagerRelation)
            RefreshUI(Me)
        Catch ex As Exception
            LogError.Write(ex, "AttachedtoActivity:ACTAPP_ActivityUnCleared")
        End Try
    End Sub

    ''' <remarks>
    ''' Occurs when the batch operation is completed.
    ''' </remarks>
    ''' <param name="activities" />
    ''' <summary>
    ''' Occurs when the batch operation has completed.
    ''' </summary>
    Private Sub ACTAPP_BatchActivityInsertComplete(ByVal activities() As Act.Framework.Activities.IActivity)
        ' Each activity goes through the single-create handler, so each gets its own lookup, link,
        ' totals and refresh. Three inserted activities cause three refreshes, and one failing
        ' activity does not stop the others.
        For Each Activity As Act.Framework.Activities.IActivity In activities
            ACTAPP_CreateActivityComplete(Activity)
        Next

    End Sub


    ''' <remarks>
    ''' Occurs when the batch operation is completed.
    ''' </remarks>
    ''' <param name="instanceKeys" />
    ''' <summary>
    ''' Occurs when the batch operation has completed.
    ''' </summary>
    Private Sub ACTAPP_BatchRescheduleComplete(ByVal instanceKeys() As Guid)
        Try

            ' Rescheduled instances only refresh the view; totals are not recalculated for the
            ' given keys.
            RefreshUI(Me)
        Catch ex As Exception
            LogError.Write(ex, "AttachedtoActivity:ACTAPP_BatchRescheduleComplete")
        End Try
    End Sub

    ''' <remarks>
    ''' Occurs when the batch operation is completed.
    ''' </remarks>
    ''' <param name="instanceKeys" />
    ''' <summary>
    ''' Occurs when the batch operation has completed.
    ''' </summary>
    Private Sub ACTAPP_BatchActivityDeleteComplete(ByVal instanceKeys() As Guid)
        Try

            ' As with reschedule, deleted instances only trigger a refresh, with no totals
            ' recomputation.
            RefreshUI(Me)
        Catch ex As Exception
            LogError.Write(ex, "AttachedtoActivity:ACTAPP_BatchActivityDeleteComplete")
        End Try
    End Sub


    ''' <summary>
    ''' Delegates to CustomSubEntityRelations, with the binding source's current item as the record
    ''' whose totals change. Exceptions are logged here rather than rethrown, so callers still go on
    ''' to RefreshUI.
    ''' </summary>
    Private Function UpdateActivitiesProjectTotals(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Activity, _
                                                   ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                   ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            If Not CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, GallanexEnumorators.EntityDataMode.SingleEntityMode, Activity, _
                                                                          EntityBindingSource.Current, cEntityManagerExtended, cEntityManagerRelation) Then
                Exit Function
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachedtoActivity:UpdateActivitiesProjectTotals")
        End Try
    End Function


    Private Function UpdateActivityExtendedFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Act.Framework.Activities.Activity) As Boolean
        Try

            ' Gets the extended entity for this activity, using the managers held by the control;
            ' it is then handed to the value writer below.
            Dim xEntity As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(CommonPlugin.ACTAPP, Me.HostFramework, EntityDataMode, Activity, EntityManagerExtended, EntityManagerRelation)
            ' _BillIncements is filled from the edit box's ValueChanged handler. A zero value
            ' skips the write, leaving any stored increment untouched.
            If _BillIncements <> 0 Then
                CustomSubEntityRelations.setActivityExtendedValue(CommonPlugin.ACTAPP, HostFramework, EntityDataMode, "Activity Billable Increment", _
                                                            Activity, _BillIncements, xEntity, EntityManagerExtended, EntityManagerRelation)
            End If

        Catch ex As Exception
            LogError.Write(ex, "UpdateActivitiesExtendedFields")
        End Try
    End Function
    ''' <summary>
    ''' The hook reports activated windows by handle. Control.FromHandle resolves only windows that
    ''' belong to Windows Forms in this process, and returns Nothing for anything else, which is
    ''' then ignored.
    ''' </summary>
    Private Sub ACTWindowActivated(ByVal sender As Object, ByVal e As Gallanex.UI.Toolkit.HookForms.ACTEventArgs)
        Dim cour As Cursor = Cursor.Current
        Try
            Dim wTest As Object = Control.FromHandle(e.Handle)
            If wTest Is Nothing = False Then

                ' The first 21 characters of the window's text form are compared with the main
                ' application window's type name, so the main window is skipped.
                If wTest.ToString().Substring(0, 21) <> "Act.UI.ActApplication" Then
                    If TypeOf wTest Is Form Then

                        Dim wname As String = wTest.name
                        Try
                            ' Form.ToString returns the type name followed by ", Text: " and the
                            ' caption. For "Act.UI.SchedDialogOwnerEdit, Text: Schedule Activity"
                            ' the part before the comma is "Act.UI.SchedDialogOwnerEdit". The
                            ' late-bound name is kept when no comma is present.
                            If (wTest.ToString().IndexOf(",") <> -1) Then
                                wname = wTest.ToString().Substring(0, wTest.ToString().IndexOf(","))
                            End If
                        Catch
                        End Try
                        ' Only the scheduling dialog's type name gets any handling; every other
                        ' window falls through Case Else.
                        Select Case wname
                            Case "Act.UI.SchedDialogOwnerEdit"

                                Dim _errorthrower As Activities.EditStyle = Activities.EditStyle.ACT
                                _errorthrower = Activities.EditStyle.ACT
                                Select Case _errorthrower
                                    Case Activities.EditStyle.ACT

                                        If False Then
                                            Dim Gallanex_txtBillIncements As NumericEditBox = Nothing
                                            Gallanex_txtBillIncements = CType(ACTAPPFunctions.FindControl("Gallanex_txtBillIncements", wTest), Janus.Windows.GridEX.EditControls.NumericEditBox)


                                            If Gallanex_txtBillIncements Is Nothing Then


                                                Gallanex_txtBillIncements = New Janus.Windows.GridEX.EditControls.NumericEditBox()
                                                Gallanex_txtBillIncements.Name = "Gallanex_txtBillIncements"
                                                Dim lbl As New Label
                                                lbl.AutoSize = True
                                                lbl.Text = "Billing Increments"
                                                lbl.Name = "Gallanex_lblBillIncements"

                                                Dim tpMain As TabPage = CType(ACTAPPFunctions.FindControl("tpMain", wTest), TabPage)
                                                If Not tpMain Is Nothing Then
                                                    ' add them to the dialog
                                                    lbl.Location = New Point(8, 50)
                                                    tpMain.Controls.Add(lbl)

                                                    Gallanex_txtBillIncements.Location = New Point(8, 66)
                                                    tpMain.Controls.Add(Gallanex_txtBillIncements)
                                                Else
                                                    lbl.Location = New Point(8, 50)
                                                    tpMain.Controls.Add(lbl)

                                                    Gallanex_txtBillIncements.Location = New Point(20, wTest.height - 20)
                                                    wTest.controls.add(Gallanex_txtBillIncements)

                                                End If

                                                lbl.Visible = True
                                                lbl.BringToFront()

                                                Gallanex_txtBillIncements.Visible = True
                                                Gallanex_txtBillIncements.BringToFront()


                                            End If   'If Gallanex_txtBillIncements is nothing then
                                            RemoveHandler Gallanex_txtBillIncements.ValueChanged, AddressOf Activity_txtBillIncements_ValueChanged
                                            AddHandler Gallanex_txtBillIncements.ValueChanged, AddressOf Activity_txtBillIncements_ValueChanged
                                            Dim frm As Form = CType(wTest, Form)
                                            RemoveHandler frm.VisibleChanged, AddressOf Activity_VisibleChanged
                                            AddHandler frm.VisibleChanged, AddressOf Activity_VisibleChanged
                                            'For Act 2013 we need to do this via reflection as we can no longer reference Act.ui.sql

                                            Dim _field As System.Reflection.FieldInfo = GetType(Act.UI.SchedDialogOwnerEdit).GetField("activity", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.GetField)

                                            If Not TypeOf _field.GetValue(wTest) Is Act.Framework.Activities.ActivityTemplate Then
                                                Dim _Activty As Act.Framework.Activities.Activity = CType(_field.GetValue(wTest), Act.Framework.Activities.Activity)
                                                Dim _impact = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
                                                Dim EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                                                Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
                                                Gallanex_txtBillIncements.Value = CustomSubEntityRelations.getActivityExtendedValue(HostFramework, GallanexEnumorators.EntityDataMode.SingleEntityMode, "Activity Billable Increment", _Activty, EntityManagerExtended, EntityManagerRelation)
                                            Else

                                            End If

                                        End If
                                End Select
                            Case Else
                        End Select
                    End If
                End If
            End If
            ' Any exception while inspecting the window is logged under its label, so the hook
            ' callback never throws.
            wTest = Nothing
        Catch ex As Exception
            LogError.Write(ex, "CalendarViewPlus:ACTWindowActivated")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the edit box by name under the sender's top-level form, through late binding. Its
    ''' value is stored in _BillIncements, which UpdateActivityExtendedFields writes once the
    ''' activity save event arrives.
    ''' </summary>
    Private Sub Activity_txtBillIncements_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim numChange As NumericEditBox = Nothing
        numChange = CType(ACTAPPFunctions.FindControl("Gallanex_txtBillIncements", sender.toplevelControl), Janus.Windows.GridEX.EditControls.NumericEditBox)
        If numChange Is Nothing = False Then 'should not be but just to be sure
            _BillIncements = numChange.Value
        End If
    End Sub

    ''' <summary>
    ''' When the dialog is hidden, the edit box value is cleared. Every exception here is swallowed
    ''' without logging.
    ''' </summary>
    Private Sub Activity_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If CType(sender, Form).Visible = False Then
                Dim numChange As NumericEditBox = Nothing
                numChange = CType(ACTAPPFunctions.FindControl("Gallanex_txtBillIncements", sender.toplevelControl), Janus.Windows.GridEX.EditControls.NumericEditBox)
                If numChange Is Nothing = False Then 'should not be but just to be sure
                    numChange.Value = Nothing
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region " Public Methods "
    Private Sub Addhandlers()
        ' Removing first means repeated calls leave each handler subscribed once. VB's
        ' RemoveHandler does nothing for a delegate that is not attached.
        Removehandlers()
        AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

        ' These events are reached through the form class rather than an instance, so opening or
        ' closing any edit form of that class reaches this control.
        AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
        AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

        ' The per-instance flag ensures each control counts once in the shared ACTHooksUsers
        ' tally. Two controls attaching give 2 and a single install; one detaching leaves 1 and
        ' the hook stays installed.
        If Not _ACTHooksInUse Then
            _ACTHooksInUse = True
            ACTHooksUsers += 1
            If ACTHooksUsers = 1 Then ACTHooks.Install()
        End If
        ' Subscribed after the install check, and always preceded by the removal in
        ' Removehandlers, so one activation calls ACTWindowActivated once per control.
        AddHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated

        ' Requires a HostFramework with its Activities available. These subscriptions are what
        ' drive every ACTAPP_ handler above.
        AddHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
        AddHandler HostFramework.Activities.UpdateActivityComplete, AddressOf Me.ACTAPP_UpdateActivityComplete
        AddHandler HostFramework.Activities.DeleteActivityComplete, AddressOf Me.ACTAPP_DeleteActivityComplete
        AddHandler HostFramework.Activities.ActivityCleared, AddressOf Me.ACTAPP_ActivityCleared
        AddHandler HostFramework.Activities.ActivityUncleared, AddressOf Me.ACTAPP_ActivityUnCleared
        AddHandler HostFramework.Activities.BatchActivityInsertComplete, AddressOf ACTAPP_BatchActivityInsertComplete
        AddHandler HostFramework.Activities.BatchActivityDeleteComplete, AddressOf ACTAPP_BatchActivityDeleteComplete
        AddHandler HostFramework.Activities.BatchRescheduleComplete, AddressOf ACTAPP_BatchRescheduleComplete


    End Sub

    Private Sub Removehandlers()
        ' Only the binding source currently held is detached, so this must run before the field is
        ' reassigned, as the EntityBindingSource setter does.
        If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        ' The shared hook is uninstalled only when no other instance still uses it.
        If _ACTHooksInUse Then
            _ACTHooksInUse = False
            ACTHooksUsers -= 1
            If ACTHooksUsers = 0 Then ACTHooks.Uninstall()
        End If
        ' The window hook handler is removed even when the flag was already clear, which is
        ' harmless since removing an unattached delegate is a no-op.
        RemoveHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated


        RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
        RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

        ' Framework activity events are detached only while logged on; when logged off, Activities
        ' is not touched and these subscriptions are left in place.
        If HostFramework.IsLoggedOn Then
            RemoveHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
            RemoveHandler HostFramework.Activities.UpdateActivityComplete, AddressOf Me.ACTAPP_UpdateActivityComplete
            RemoveHandler HostFramework.Activities.DeleteActivityComplete, AddressOf Me.ACTAPP_DeleteActivityComplete
            RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf Me.ACTAPP_ActivityCleared
            RemoveHandler HostFramework.Activities.ActivityUncleared, AddressOf Me.ACTAPP_ActivityUnCleared
            RemoveHandler HostFramework.Activities.BatchActivityInsertComplete, AddressOf ACTAPP_BatchActivityInsertComplete
            RemoveHandler HostFramework.Activities.BatchActivityDeleteComplete, AddressOf ACTAPP_BatchActivityDeleteComplete
            RemoveHandler HostFramework.Activities.BatchRescheduleComplete, AddressOf ACTAPP_BatchRescheduleComplete
        End If

    End Sub
#End Region
#End Region

End Class
End Namespace
