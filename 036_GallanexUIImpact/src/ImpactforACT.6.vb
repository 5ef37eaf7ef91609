' Hooks the plugin into the host's layout events and, when history tracking is on, copies each
' cleared activity into a new ActivityHistory custom record with its contacts, companies, groups
' and opportunities. The display routines read per-database master switch preferences to decide
' whether to swap custom user controls into the host's current view. The reports panel docks at
' the bottom or fills the view. The contact and group lists either replace the native grid or
' float in a separate container form. Shared fields such as the custom view controls, their
' container forms, loFormFloat and FirstTimeLoadRenameViews carry state between calls, so each
' display routine creates its control lazily and reuses it until it is disposed.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.UI
Imports Act.UI.LayoutDesigner.LayoutType
Imports Act.UI.Core
Imports Act.UI.UIStrings

Imports System.ComponentModel
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Components
Imports Act.Framework.ComponentModel
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Interfaces
Imports Act.Framework.Companies

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region "Layout"

    ''' <summary>
    ''' Runs before a layout switch. Clearing FirstTimeLoadRenameViews lets LayoutLoaded add the
    ''' contact detail buttons for the incoming layout, and the custom detail view tabs are removed
    ''' first. Errors are only logged, and the CancelEventArgs is never touched, so this handler
    ''' never cancels the change.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As CancelEventArgs)
        Try
            FirstTimeLoadRenameViews = False
            ImpactDetailsViewRemoveTabs()
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub
    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)

        Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' After each layout load, the custom detail view, the event hooks and the colouring are
    ''' reapplied in that order, ahead of the contact-specific step.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try
            ImpactDetailsViewUpdate(False)
            Math_AttachEvents()
            Math_Colorize()

            ' The double negative reads as: the loaded layout is a contact layout and
            ' FirstTimeLoadRenameViews is False. For example, a contact layout loaded right after
            ' LayoutChanging, which set the flag to False, passes; a company layout never does.
            If Not (layoutFileInfo.layoutType <> ContactLayout) AndAlso Not FirstTimeLoadRenameViews Then
                Dim oForm As Control
                ' The detail view is found by its control name in the host, and the buttons are
                ' added only when that lookup returns a control.
                oForm = Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("ContactDetailView", HostApplication)
                If Not oForm Is Nothing Then
                    AddButtonsContactDetailView(oForm)
                End If
            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)

        Try

        Catch ex As Exception

        End Try

    End Sub


#End Region

#Region "Activity History"
    ''' <summary>
    ''' Writes a snapshot of a cleared activity into the ActivityHistory custom sub-entity, but only
    ''' when the TrackActivityHistory preference equals TRUE. Unlike the master switch checks below,
    ''' the value is not upper-cased first. If the ActivityHistory entity manager cannot be
    ''' obtained, nothing is written.
    ''' </summary>
    Private Sub ActivityCleared(ByVal currentActivity As Act.Framework.Activities.IActivity)
        Try
            If Preferences.GetValue("TrackActivityHistory") = "TRUE" Then
                Dim oGallanexEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                Dim MainEM As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                Dim GallanexRelationEM As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                Dim oGallanexEntity As Gallanex.Common.Classes.CustomSubEntityGallanex
                Dim oCompanies As Act.Framework.Companies.CompanyList
                Dim oGroups As Act.Framework.Groups.GroupList
                Dim oOpportunities As Act.Framework.Opportunities.OpportunityList

                ' Two extra managers are fetched up front: the extended-activity entity and the
                ' relation entity. Both are handed to setActivityExtenedEntity later, to supply
                ' values for history fields that have no matching activity field.
                MainEM = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
                GallanexRelationEM = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)

                oGallanexEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, "ActivityHistory")
                If Not oGallanexEntityManager Is Nothing Then
                    oGallanexEntity = oGallanexEntityManager.CreateEntity
                    ' Contacts are set on every new record. The two boolean flags are passed
                    ' straight through to the helper.
                    oGallanexEntity.SetContacts(Gallanex.Common.Classes.Activities.GetContacts(HostFramework, currentActivity, False, True))
                    oCompanies = currentActivity.GetCompanies
                    oGroups = currentActivity.GetGroups
                    oOpportunities = currentActivity.GetOpportunities
                    ' Companies, groups and opportunities are set only when the activity returns a
                    ' non-null list with at least one item, so an activity with no companies sets
                    ' no companies on the record.
                    If Not oCompanies Is Nothing Then
                        If oCompanies.Count > 0 Then
                            oGallanexEntity.SetCompanies(oCompanies)
                        End If
                    End If
                    If Not oGroups Is Nothing Then
                        If oGroups.Count > 0 Then
                            oGallanexEntity.SetGroups(oGroups)
                        End If
                    End If
                    If Not oOpportunities Is Nothing Then
                        If oOpportunities.Count > 0 Then
                            oGallanexEntity.SetOpportunities(oOpportunities)
                        End If
                    End If

                    Dim oFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                    ' Each writable history field is filled from one of two sources. The first is
                    ' an activity field whose data member matches the history field's alias.
                    ' Failing that, a field with the same display name in the extended-activity
                    ' entity is used. Read-only descriptors are skipped entirely.
                    For Each oFieldDescriptor In oGallanexEntityManager.GetFieldDescriptors
                        If Not oFieldDescriptor.IsReadOnly Then
                            Dim oActivityfieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor
                            oActivityfieldDescriptor = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorByDataMember(HostFramework, oFieldDescriptor.Alias)
                            If Not oActivityfieldDescriptor Is Nothing Then
                                Try
                                    ' Type and Priority are stored as their string form. Every
                                    ' other matched field receives the activity descriptor's value
                                    ' unchanged.
                                    Select Case oActivityfieldDescriptor.DisplayName
                                        Case "Type"
                                            oFieldDescriptor.SetValue(oGallanexEntity, oActivityfieldDescriptor.GetValue(currentActivity).ToString)
                                        Case "Priority"
                                            oFieldDescriptor.SetValue(oGallanexEntity, oActivityfieldDescriptor.GetValue(currentActivity).ToString)
                                        Case Else
                                            oFieldDescriptor.SetValue(oGallanexEntity, oActivityfieldDescriptor.GetValue(currentActivity))
                                    End Select
                                Catch ex As Act.Framework.MutableEntities.MutableEntity.FieldCollection.FieldSizeException
                                    ' A value too long for its history column is not truncated.
                                    ' The user is told which field to widen, that field stays
                                    ' unset, and the loop goes on to the next field.
                                    MessageBox.Show(ex.Message & vbCr & vbCr & "Please increase the size of the '" & oFieldDescriptor.Alias & "' field in the ActivityHistory table.", "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Catch exx As Exception
                                    ' For any other failure, a currency history field gets a
                                    ' second attempt using the value as text. For other field
                                    ' types, or if that retry also fails, the first error's
                                    ' message is shown rather than the retry's.
                                    Try
                                        If oFieldDescriptor.ACTFieldType = FieldDataType.CurrencyField Then
                                            oFieldDescriptor.SetValue(oGallanexEntity, oActivityfieldDescriptor.GetValue(currentActivity).ToString)
                                        Else
                                            MessageBox.Show(exx.Message, "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End If
                                    Catch ee As Exception
                                        MessageBox.Show(exx.Message, "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End Try
                                End Try
                            Else
                                ' No activity field matched, so the extended-activity entity is
                                ' searched for a field with the same display name. When one is
                                ' found, the extended record for this activity is fetched in full
                                ' mode and its value is copied across. This fetch is repeated for
                                ' each such history field.
                                Dim oGallanexFT As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(oFieldDescriptor.DisplayName, MainEM)
                                If Not oGallanexFT Is Nothing Then
                                    Dim oGallanexItem As Gallanex.Common.Classes.CustomSubEntityGallanex
                                    oGallanexItem = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Full, currentActivity, MainEM, GallanexRelationEM)
                                    If Not oGallanexItem Is Nothing Then
                                        Try
                                            oFieldDescriptor.SetValue(oGallanexEntity, oGallanexFT.GetValue(oGallanexItem))
                                        Catch ex As Act.Framework.MutableEntities.MutableEntity.FieldCollection.FieldSizeException
                                            MessageBox.Show(ex.Message & vbCr & vbCr & "Please increase the size of the '" & oFieldDescriptor.Alias & "' field in the ActivityHistory table.", "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        Catch exx As Exception
                                            MessageBox.Show(exx.Message, "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' The record is saved once, after all fields are processed. Field-level errors
                    ' above do not block the save, so a history row can be written with some
                    ' fields unset. Any exception outside those handlers skips the save and is
                    ' logged under Toolkit:ActivityCleared.
                    oGallanexEntity.Update()
                End If
            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "Toolkit:ActivityCleared")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shows or hides the reports panel inside the host's current view according to the
    ''' per-database master switch for the report list view. The panel is created lazily and
    ''' attached to the view's parent only when it is not already found there or has been disposed.
    ''' </summary>
    Private Sub DisplayReportsInACT()
        Try
            ' The key is the current database name plus a fixed suffix, so each database has its
            ' own switch. ToUpper lets any casing of true turn it on.
            If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IReportListView").ToString.ToUpper = "TRUE" Then
                Dim oView As Object = HostApplication.CurrentView
                ' The current view is held as Object, so Dock and Parent are resolved late at run
                ' time. The view is set to fill so that the panel docked beside it takes its space
                ' from the view.
                oView.Dock = DockStyle.Fill
                Dim oForm As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("usrViewReports", oView.Parent)
                If oForm Is Nothing OrElse oForm.IsDisposed Then
                    If usrViewReports Is Nothing OrElse usrViewReports.IsDisposed Then
                        CreateCustomViewReports(True)
                    End If
                    ' A newly attached panel is docked at the bottom and sent to the back, so
                    ' WinForms lays it out before the fill-docked view. Its grid is refreshed only
                    ' at this point, not on every call.
                    oView.Parent.Controls.Add(usrViewReports)
                    usrViewReports.Dock = DockStyle.Bottom
                    usrViewReports.SendToBack()
                    usrViewReports.RefreshReportsGrid(False)
                End If
                usrViewReports.Visible = True
                ' When ReplaceView is TRUE, every sibling is hidden and the panel fills the
                ' parent. Otherwise the panel returns to the bottom, and its siblings are brought
                ' forward and shown again, which undoes an earlier replace.
                If usrViewReports.getPreferences.GetValue("ReplaceView") = "TRUE" Then
                    For Each oControl As Control In oView.parent.Controls
                        If oControl.Name <> "usrViewReports" Then
                            oControl.Visible = False
                        End If
                    Next
                    usrViewReports.Dock = DockStyle.Fill
                    usrViewReports.BringToFront()
                Else
                    usrViewReports.Dock = DockStyle.Bottom
                    usrViewReports.SendToBack()
                    For Each oControl As Control In oView.parent.Controls
                        If oControl.Name <> "usrViewReports" Then
                            oControl.BringToFront()
                            oControl.Visible = True
                        End If
                    Next
                End If
            Else
                ' With the switch off, the panel is hidden but kept for reuse, and every other
                ' control in its parent is made visible again.
                If Not usrViewReports Is Nothing Then
                    usrViewReports.Visible = False
                    If usrViewReports.Parent IsNot Nothing Then
                        For Each oControl As Control In usrViewReports.Parent.Controls
                            If oControl.Name <> "usrViewReports" Then oControl.Visible = True
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "DisplayReportsInACT")
        End Try
    End Sub
    Private Sub DisplayWelcomeInACT()
        Try

        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "DisplayWelcomeInACT")
        End Try
    End Sub
    ''' <summary>
    ''' When the contact list master switch is on, the custom contact list takes the place of the
    ''' host's contact grid or floats in its own container form. When the switch is off, the native
    ''' grid is restored. FormFloat in the contact list preferences chooses embedded or floating.
    ''' </summary>
    Private Sub DisplayContactListInACT()
        Dim sTest As String
        Try
            sTest = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IContactListView").ToString.ToUpper
            If sTest = "TRUE" Then
                ' loFormFloat is a shared field. The value read here also drives the final
                ' visibility pass of this call, and the group list routine overwrites it with its
                ' own preference.
                loFormFloat = IIf(PreferencesContactList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)
                Dim oGrid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                Dim oForm As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("usrViewContactList", oGrid.Parent)
                ' Setup runs when the list is not yet in the grid's parent, has been disposed, or
                ' on every call in floating mode. Otherwise an embedded list only refreshes to the
                ' current contact.
                If oForm Is Nothing OrElse oForm.IsDisposed OrElse loFormFloat Then
                    If usrViewContactList Is Nothing OrElse usrViewContactList.IsDisposed Then
                        CreateCustomViewContactList(True)
                    End If
                    If Not loFormFloat Then
                        ' In embedded mode the list is added beside the grid, and
                        ' AddhandlersContacts runs before the first refresh to the current
                        ' contact.
                        oGrid.Parent.Controls.Add(usrViewContactList)
                        AddhandlersContacts()
                        usrViewContactList.RefreshContact(HostApplication.ApplicationState.CurrentContact)
                    Else
                        ' In floating mode the contact handlers are removed, and the native grid
                        ' and its siblings are shown again, because the list now lives in its own
                        ' window.
                        RemovehandlersContacts()
                        oGrid.Visible = True
                        For Each oControl As Control In oGrid.Parent.Controls
                            If oControl.Name <> "usrViewContactList" Then oControl.Visible = True
                        Next
                        usrViewContactList.Visible = True
                        ' The container form is built only when none exists or the old one was
                        ' disposed, and only then is the notice about the floating window shown.
                        If oFormContainerContactList Is Nothing OrElse oFormContainerContactList.IsDisposed Then
                            oFormContainerContactList = New frmContainer(HostApplication, HostFramework, usrViewContactList, "Impact - Company List Plus")
                            oFormContainerContactList.Controls.Add(usrViewContactList)
                            oFormContainerContactList.Show()
                            MessageBox.Show("The contact list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            ' Adding a control to a new parent removes it from its previous one.
                            ' Re-adding it here therefore pulls the list out of the grid's parent
                            ' if it was embedded before.
                            oFormContainerContactList.Controls.Add(usrViewContactList)
                            oFormContainerContactList.Show()
                        End If
                    End If
                Else
                    usrViewContactList.RefreshContact(HostApplication.ApplicationState.CurrentContact)
                End If
                ' In embedded mode loFormFloat is False, so the grid and every other sibling are
                ' hidden, and only the custom list is shown and brought to the front.
                If Not loFormFloat Then
                    oGrid.Visible = loFormFloat
                    For Each oControl As Control In oGrid.parent.Controls
                        If oControl.Name <> "usrViewContactList" Then
                            oControl.Visible = loFormFloat
                        Else
                            oControl.Visible = True
                            oControl.BringToFront()
                        End If
                    Next
                End If
            Else
                ' With the switch off, the contact handlers are removed, the grid and every other
                ' sibling are shown, and the custom list is hidden but left in place.
                RemovehandlersContacts()
                Dim oControl As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                oControl.Visible = True
                For Each oControl1 As Control In oControl.parent.Controls
                    If oControl1.Name <> "usrViewContactList" Then
                        oControl1.Visible = True
                    Else
                        oControl1.Visible = False
                    End If
                Next
            End If
        Catch ex As Exception
            ' The error is logged with an empty context label, unlike the other handlers in this
            ' class.
            Common.Utilities.LogError.Write(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the contact list routine step for step, but for groups. It checks the group list
    ''' view master switch, reads FormFloat from the group list preferences, and uses the group
    ''' handlers, the current group and a separate group container form.
    ''' </summary>
    Private Sub DisplayGroupListListInACT()
        Dim sTest As String
        Try
            sTest = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IGroupListView").ToString.ToUpper
            If sTest = "TRUE" Then
                loFormFloat = IIf(PreferencesGroupList.GetValue("FormFloat").ToString.ToUpper = "TRUE", True, False)
                Dim oGrid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                Dim oForm As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("usrViewGroupList", oGrid.Parent)
                If oForm Is Nothing OrElse oForm.IsDisposed OrElse loFormFloat Then
                    If usrViewGroupList Is Nothing OrElse usrViewGroupList.IsDisposed Then
                        CreateCustomViewGroupList(True)
                    End If
                    If Not loFormFloat Then
                        oGrid.Parent.Controls.Add(usrViewGroupList)
                        AddhandlersGroups()
                        usrViewGroupList.RefreshGroup(HostApplication.ApplicationState.CurrentGroup)
                    Else
                        RemovehandlersGroups()
                        oGrid.Visible = True
                        For Each oControl As Control In oGrid.Parent.Controls
                            If oControl.Name <> "usrViewGroupList" Then oControl.Visible = True
                        Next
                        usrViewGroupList.Visible = True
                        If oFormContainerGroupList Is Nothing OrElse oFormContainerGroupList.IsDisposed Then
                            oFormContainerGroupList = New frmContainer(HostApplication, HostFramework, usrViewGroupList, "Impact - Group List Plus")
                            oFormContainerGroupList.Controls.Add(usrViewGroupList)
                            oFormContainerGroupList.Show()
                            MessageBox.Show("The group list is now on the toolbar and can be moved into a second monitor." & vbCr & vbCr & "Please use the toolbar icon at the bottom of your screen to access." & vbCr & vbCr & "ACT! will now come forward.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Else
                            oFormContainerGroupList.Controls.Add(usrViewGroupList)
                            oFormContainerGroupList.Show()
                        End If
                    End If
                Else
                    usrViewGroupList.RefreshGroup(HostApplication.ApplicationState.CurrentGroup)
                End If
                ' As with contacts, the grid is hidden only because loFormFloat is False on this
                ' path; the custom group list is the one sibling left visible.
                If Not loFormFloat Then
                    oGrid.Visible = loFormFloat
                    For Each oControl As Control In oGrid.parent.Controls
                        If oControl.Name <> "usrViewGroupList" Then
                            oControl.Visible = loFormFloat
                        Else
                            oControl.Visible = True
                            oControl.BringToFront()
                        End If
                    Next
                End If
            Else
                RemovehandlersGroups()
                Dim oControl As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Grid", HostApplication.CurrentView)
                oControl.Visible = True
                For Each oControl1 As Control In oControl.parent.Controls
                    If oControl1.Name <> "usrViewGroupList" Then
                        oControl1.Visible = True
                    Else
                        oControl1.Visible = False
                    End If
                Next

            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "DisplayGroupListListInACT")
        End Try
    End Sub
End Class
