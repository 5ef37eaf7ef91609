' Handles the host CRM's view, layout and activity events for the plug-in. The current-view
' handlers for list, task and calendar views pass straight to Display… methods. The group and
' opportunity detail handlers place custom task and opportunity list controls into the host's
' built-in tabs, one instance per field, and show or hide them from preference values. ViewLoaded
' and the layout handlers share one-shot flags that decide when ImpactDetailsViewUpdate and the
' contact detail buttons run. When tracking is on, ActivityCleared copies a cleared activity into
' a new ActivityHistory record, and each handler keeps its work inside Try/Catch so exceptions
' stay out of the host.
#Region " Option Statements "
Option Explicit On

#End Region

#Region " Imports "
Imports System.ComponentModel
Imports System.Resources
Imports System.Windows.Forms

Imports Act.Framework
Imports Act.UI
Imports Act.UI.LayoutDesigner.LayoutDesignerExtension
Imports Act.Shared.Collections

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Controls
Imports Gallanex.Common.WebService
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Communication
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views
Imports System.Drawing
#End Region

''' <summary>
''' CRM Impact implementation of an ACT UI plug-in.
''' </summary>
Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region "ACT Variables"
#End Region

#Region "Impact Variables"

    '' -- new prefernces

#End Region

#Region "Detail View Data for Currently Selected View"
#End Region

#Region "Helper flags for Process TAB Management"
#End Region

#Region "Helper flags for ViewLoadedEvents"
#End Region

#Region "Methods"

#Region " New ACT Views... "
    ''' <summary>
    ''' Passes straight to DisplayCompanyListInACT; the catch logs any failure under this handler's
    ''' name so the host's view switch is not interrupted.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToCompanyList()
        Try
            DisplayCompanyListInACT()
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToCompanyList")
        End Try
    End Sub

    ''' <summary>
    ''' Handle the ACT Plugin currentview changed event to handle when the current view is changed.
    ''' To display the UsrViewTaskList in the Activity Tab
    ''' To display the UsrViewOpportunityList in the Opportunity Tab
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HostApplication_CurrentViewChangedToGroupDetails()
        ' The activities tab and the opportunity tab are handled independently: a preference turns
        ' each on, an existing control is reused, and otherwise one is created and docked into the
        ' tab.
        Try

            ' --- display the UsrViewTaskList in the Activity Tab....
            If True Then

                Dim mustDisplay As Boolean = False

                '---- new prefernces
                If PreferencesGroupList.GetValue("CurrentView.EnhanceActitityTab").ToString.ToUpper = "TRUE" Then mustDisplay = True

                If mustDisplay Then
                    ' The field holds the single instance; a disposed instance counts as absent,
                    ' so a fresh control is built on this switch.
                    If UsrViewTaskListGroupDetails Is Nothing OrElse UsrViewTaskListGroupDetails.IsDisposed Then

                        '-- get the activitiesTab control
                        Dim activitiesTab As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("activitiesTab", HostApplication.CurrentView)
                        ' If the current view has no activitiesTab, nothing is created and the
                        ' field keeps its old value, so the next switch to this view tries again.
                        If activitiesTab IsNot Nothing Then

                            '--try getting the control "UsrViewTaskList"
                            Dim oControl As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("UsrViewTaskListGroupDetails", activitiesTab)

                            ' The lookup by name stops a second copy from being added when the tab
                            ' already holds one; in that case nothing is created or brought
                            ' forward.
                            If oControl Is Nothing OrElse oControl.IsDisposed Then

                                '-- if null create it
                                UsrViewTaskListGroupDetails = New Gallanex.Common.Views.UsrViewTaskList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.GroupDetail, GallanexEnumorators.EntityTabMode.Activities, String.Empty)
                                ' This name must match the string searched for above, or the
                                ' duplicate check will not find the control on later switches.
                                UsrViewTaskListGroupDetails.Name = "UsrViewTaskListGroupDetails"
                                ' Fill docking together with BringToFront lets the control cover
                                ' the tab's built-in content.
                                UsrViewTaskListGroupDetails.Dock = System.Windows.Forms.DockStyle.Fill

                                '--  refresh taks.. using custom fields...
                                UsrViewTaskListGroupDetails.RefreshTaskList()

                                '--  add it to the control
                                activitiesTab.Controls.Add(UsrViewTaskListGroupDetails)

                                '----   BRING IT IN FRONT.. THIS IS IMPORTANT...
                                UsrViewTaskListGroupDetails.BringToFront()
                            End If
                        End If
                    Else

                        '----   BRING IT IN FRONT.. THIS IS IMPORTANT...
                        UsrViewTaskListGroupDetails.BringToFront()

                    End If
                Else
                    ' When turned off, the control is kept and only sent behind the built-in
                    ' content, so turning it back on needs only BringToFront.
                    If UsrViewTaskListGroupDetails IsNot Nothing Then

                        '----   SEND IT TO THE BACK...
                        UsrViewTaskListGroupDetails.SendToBack()

                    End If
                End If

                Dim mustDisplayOppsTab As Boolean = False

                ' Uses the same group-list preference store and case-insensitive check as the
                ' activities tab above.
                If PreferencesGroupList.GetValue("CurrentView.EnhanceOpportunityTab").ToString.ToUpper = "TRUE" Then mustDisplayOppsTab = True

                '--
                If mustDisplayOppsTab Then
                    ' Same reuse rule as the task list: a missing or disposed instance leads to a
                    ' search of the tab before a new control is created.
                    If UsrViewOpportunityListGroupDetails Is Nothing OrElse UsrViewOpportunityListGroupDetails.IsDisposed Then

                        '----  get opportunity tab control..
                        Dim opportunityTab As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("opportunityTab", HostApplication.CurrentView)

                        ' With no opportunityTab in the current view, the field stays unchanged
                        ' and the next switch retries.
                        If opportunityTab IsNot Nothing Then

                            '-----  try find the UsrViewOpportunityList control in the opportunityTab
                            Dim oControl As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("UsrViewOpportunityListGroupDetails", opportunityTab)

                            If oControl Is Nothing OrElse oControl.IsDisposed Then

                                '--- not found so create it....
                                UsrViewOpportunityListGroupDetails = New Gallanex.Common.Views.UsrViewOpportunityList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.GroupDetail, GallanexEnumorators.EntityTabMode.Activities)
                                ' Must match the name searched for in the opportunity tab.
                                UsrViewOpportunityListGroupDetails.Name = "UsrViewOpportunityListGroupDetails"
                                UsrViewOpportunityListGroupDetails.Dock = System.Windows.Forms.DockStyle.Fill

                                '----   refresh opportunity details,  with Custom View Fields.....
                                UsrViewOpportunityListGroupDetails.RefreshOpportunityListPlus()

                                '----   add it to the control....
                                opportunityTab.Controls.Add(UsrViewOpportunityListGroupDetails)

                                '----   BRING IT IN FRONT.. THIS IS IMPORTANT...
                                UsrViewOpportunityListGroupDetails.BringToFront()
                            End If
                        End If
                    Else

                        '----   BRING IT IN FRONT.. THIS IS IMPORTANT...
                        UsrViewOpportunityListGroupDetails.BringToFront()

                    End If
                Else
                    ' The opportunity control is hidden behind the built-in list rather than
                    ' disposed.
                    If UsrViewOpportunityListGroupDetails IsNot Nothing Then

                        '----   SEND IT TO THE BACK...
                        UsrViewOpportunityListGroupDetails.SendToBack()

                    End If
                End If


            End If

        Catch ex As Exception
            ' Any failure in either tab ends here and is logged; a tab already set up stays as it
            ' is.
            LogError.Write(ex, "HostApplication_CurrentViewChangedToGroupDetails")
        End Try

    End Sub


    Private Sub HostApplication_CurrentViewChangedToGroupList()
        Try
            ' Passes straight to the group list display; exceptions are logged and not rethrown.
            DisplayGroupListListInACT()
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToGroupList")
        End Try
    End Sub


    ''' <summary>
    ''' Handle the ACT Plugin currentview changed event to handle when the current view is changed.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HostApplication_CurrentViewChangedToTasks()
        Try

            ' All work happens in DisplayTaskListInACT; this wrapper only adds logging.
            DisplayTaskListInACT()

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToTasks")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToCalendar()
        Try
            ' Passes to DisplayCalendarInACT and logs any exception under this handler's name.
            DisplayCalendarInACT()
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToCalendar")
        End Try
    End Sub

    ''' <summary>
    ''' Handle the ACT Plugin currentview changed event to handle when the current view is changed.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HostApplication_CurrentViewChangedToOpportunityDetail()
        ' Registers the Documents toolbar command once, then shows or hides the custom task list
        ' in the activities tab using a per-database switch.
        Try

            If True Then

                '---- to turn this feature off , remove the PrintDocument_OPPORTUNITY command string
                Dim cmdKey As String = "act-ui://com.act/application/menu/tools/PrintDocument_OPPORTUNITY"

                '----
                If Not HostApplication.IsCommandRegistered(cmdKey) Then

                    Dim imgToolbar As Drawing.Image = Nothing
                    Dim imgMenu As Drawing.Image = Nothing

                    imgToolbar = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("ACT_Document.bmp")
                    ' The same bitmap serves for both the toolbar and the menu entry.
                    imgMenu = imgToolbar


                    '--- create the toolbar button
                    Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Opportunity Detail Toolbar", cmdKey, "Documents", "Create a document...", imgToolbar, imgMenu, HostApplication, True, 2)

                    ' OpenDialogPrint runs when the command is invoked.
                    HostApplication.RegisterCommand(cmdKey, AddressOf OpenDialogPrint, Act.UI.RegisterType.Single)
                    HostApplication.Explorer.SetActButtonItemEnabled(cmdKey, True)
                    ' Enabling the button and redrawing makes it appear right away, without
                    ' waiting for another view change.
                    HostApplication.Invalidate()
                End If

                ' The key is built from the current database name; for example a database named
                ' "Sales" reads "Sales.MasterSwitch.Act.UI.IOpportunityView", so each database
                ' turns this on separately.
                If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IOpportunityView").ToString.ToUpper = "TRUE" Then

                    ' A missing or disposed instance triggers a search of the tab; a live one is
                    ' only brought to the front.
                    If UsrViewTaskListOpportunityDetails Is Nothing OrElse UsrViewTaskListOpportunityDetails.IsDisposed Then

                        '-- get the activitiesTab control
                        Dim activitiesTab As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("activitiesTab", HostApplication.CurrentView)
                        If activitiesTab IsNot Nothing Then

                            '--try getting the control "UsrViewTaskList"
                            Dim oControl As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("UsrViewTaskListOpportunityDetails", activitiesTab)

                            If oControl Is Nothing OrElse oControl.IsDisposed Then

                                '-- if null create it
                                UsrViewTaskListOpportunityDetails = New Gallanex.Common.Views.UsrViewTaskList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.GroupDetail, GallanexEnumorators.EntityTabMode.OpportunityActivities, String.Empty)
                                UsrViewTaskListOpportunityDetails.Name = "UsrViewTaskListOpportunityDetails"
                                UsrViewTaskListOpportunityDetails.Dock = System.Windows.Forms.DockStyle.Fill

                                '--  refresh taks.. using custom fields...
                                UsrViewTaskListOpportunityDetails.RefreshTaskList()

                                '--  add it to the control
                                activitiesTab.Controls.Add(UsrViewTaskListOpportunityDetails)

                                '----   BRING IT IN FRONT.. THIS IS IMPORTANT...
                                UsrViewTaskListOpportunityDetails.BringToFront()

                                '---- LIBRARY DOCUMENTS
                                Dim libraryTab As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("libraryTab", HostApplication.CurrentView)

                                ' The PDF button is added only in the branch that creates the task
                                ' list, so it is added once per creation; if the library tab or
                                ' its toolstrip is not found, the task list is still shown.
                                If libraryTab IsNot Nothing Then

                                    ' The result is cast to ToolStrip below; if a control with
                                    ' this name is not a ToolStrip, the cast raises and the outer
                                    ' catch logs it, after the task list has already been added.
                                    Dim libraryToolStrip As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("libraryToolStrip", libraryTab)

                                    If libraryToolStrip IsNot Nothing Then

                                        '' ---
                                        Dim btn As New System.Windows.Forms.ToolStripButton
                                        btn.Text = "Convert to PDF"
                                        btn.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("PDF.bmp")
                                        btn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
                                        btn.ToolTipText = "Convert to PDF"
                                        ' Clicking the button runs btnUIConvertToPDF_OLP_Click.
                                        AddHandler btn.Click, AddressOf btnUIConvertToPDF_OLP_Click

                                        ' A separator goes in before the button to set it apart
                                        ' from the built-in items.
                                        CType(libraryToolStrip, System.Windows.Forms.ToolStrip).Items.Add(New System.Windows.Forms.ToolStripSeparator)
                                        CType(libraryToolStrip, System.Windows.Forms.ToolStrip).Items.Add(btn)

                                    End If
                                End If
                            End If
                        End If
                    Else

                        '----   BRING IT IN FRONT.. THIS IS IMPORTANT...
                        UsrViewTaskListOpportunityDetails.BringToFront()

                    End If
                Else
                    ' When the switch is off, the control is sent behind the built-in activities
                    ' list and kept.
                    If UsrViewTaskListOpportunityDetails IsNot Nothing Then

                        '----   SEND IT TO THE BACK...
                        UsrViewTaskListOpportunityDetails.SendToBack()

                    End If
                End If


            End If

        Catch ex As Exception
            ' Logs failures from both the command registration and the tab setup.
            LogError.Write(ex, "HostApplication_CurrentViewChangedToOpportunityDetail")
        End Try

    End Sub


    Private Sub HostApplication_CurrentViewChangedToOpportunityList()
        Try
            ' Passes straight to DisplayOpportunityListinACT.
            DisplayOpportunityListinACT()
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToOpportunities")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Each detail view has its own flag; the update runs only while that flag is True, and the
    ''' flag is cleared first, so later loads of the same view skip it.
    ''' </summary>
    Private Sub HostApplication_ViewLoaded(ByVal sender As Object, ByVal e As Act.UI.ViewEventArgs)
        Try

            ' The view is matched by the name string of its interface; any other view name is
            ' ignored.
            Dim crntViewName As String = HostApplication.CurrentViewName

            If crntViewName = "Act.UI.IContactDetailView" Then

                If CustomViewsAddTabsContactDetail Then

                    ' Because the flag is cleared before the work, an exception during the update
                    ' is not retried on the next load.
                    CustomViewsAddTabsContactDetail = False

                    If MathFunctionSwitch Then
                        ' Only the contact detail view gets buttons here, and only when
                        ' MathFunctionSwitch is True; the loaded view from the event arguments is
                        ' passed in.
                        AddButtonsContactDetailView(e.View)
                    End If
                    ImpactDetailsViewUpdate(True)
                End If
            ElseIf crntViewName = "Act.UI.ICompanyDetailView" Then
                ' Same one-shot pattern for company detail, with no buttons.
                If CustomViewsAddTabsCompanyDetails Then
                    CustomViewsAddTabsCompanyDetails = False

                    ImpactDetailsViewUpdate(True)

                End If

            ElseIf crntViewName = "Act.UI.IGroupDetailView" Then
                ' Same one-shot pattern for group detail.
                If CustomViewsAddTabsGroupDetails Then
                    CustomViewsAddTabsGroupDetails = False

                    ImpactDetailsViewUpdate(True)

                End If

            ElseIf crntViewName = "Act.UI.IOpportunityDetailView" Then
                ' Same one-shot pattern for opportunity detail.
                If CustomViewsAddTabsOppotyunityDetails Then
                    CustomViewsAddTabsOppotyunityDetails = False

                    ImpactDetailsViewUpdate(True)

                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTApplication_ViewLoaded")
        End Try
    End Sub

    ''' <summary>
    ''' The flag is reset and the custom tabs are removed before the new layout loads. Errors
    ''' are logged, and cea is never changed, so the layout change always
    ''' goes ahead.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As CancelEventArgs)
        Try

            ' LayoutLoaded adds the contact detail buttons only while this flag is False, so
            ' clearing it here lets the next built-in layout load add them again.
            FirstTimeLoadRenameViews = False
            ImpactDetailsViewRemoveTabs()


        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        ' Does nothing; the empty catch has no effect on the layout change.
        Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs in a fixed order on every layout load: detail view update, event attachment, colouring,
    ''' then buttons for built-in layouts only.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try
            ' Passes False here, while ViewLoaded passes True.
            ImpactDetailsViewUpdate(False)

            Math_AttachEvents()

            Math_Colorize()

            ' Custom layouts skip the button step.
            If layoutFileInfo.layoutType = Act.UI.LayoutDesigner.LayoutType.BuiltIn Then

                ' This method never sets the flag, so every built-in layout load adds buttons
                ' while it stays False.
                If Not FirstTimeLoadRenameViews Then


                    Dim cntrlDetailsView As System.Windows.Forms.Control

                    ' The search runs by name across the whole host application, not just the
                    ' current view, so buttons are added even when contact detail is not showing.
                    cntrlDetailsView = ACTAPPFunctions.FindControlByName("ContactDetailView", HostApplication)
                    If cntrlDetailsView IsNot Nothing Then
                        ' Unlike ViewLoaded, this call does not check MathFunctionSwitch.
                        AddButtonsContactDetailView(cntrlDetailsView)

                    End If

                End If


            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub


    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        ' Does nothing; exceptions cannot occur in the empty Try.
        Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Implement the ACTAppState_CurrentActivityCleared Event
    ''' </summary>
    ''' <param name="currentActivity">Activity that has just been created</param>
    ''' <remarks></remarks>
    Private Sub ActivityCleared(ByVal currentActivity As Act.Framework.Activities.IActivity)

        Try

            ' This comparison is exact and case-sensitive with no ToUpper, so a stored "true" does
            ' not turn tracking on.
            If Preferences.GetValue("TrackActivityHistory") = "TRUE" Then

                Dim EntityManagerHistory As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
                Dim EntityManagerGallanexExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
                Dim EntityManagerGallanexRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

                ' The extended and relation managers are used only for history fields that have no
                ' matching activity field.
                EntityManagerGallanexExtended = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                EntityManagerGallanexRelation = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

                EntityManagerHistory = CustomSubEntity.GetEntityManager(HostFramework, "ActivityHistory")

                ' If the database has no ActivityHistory entity, nothing is recorded.
                If EntityManagerHistory IsNot Nothing Then

                    ' The new record is held in memory and saved only by Update after the loop.
                    Dim customCL As CustomSubEntityGallanex = CType(EntityManagerHistory.CreateEntity(), CustomSubEntityGallanex)

                    customCL.SetContacts(Gallanex.Common.Classes.Activities.GetContacts(HostFramework, currentActivity, False, True))

                    Dim companyList As Act.Framework.Companies.CompanyList = currentActivity.GetCompanies
                    Dim groupList As Act.Framework.Groups.GroupList = currentActivity.GetGroups
                    Dim opportunityList As Act.Framework.Opportunities.OpportunityList = currentActivity.GetOpportunities

                    ' Empty or missing company lists are skipped, so no empty association is set;
                    ' groups and opportunities follow the same rule.
                    If companyList IsNot Nothing Then
                        If companyList.Count > 0 Then
                            customCL.SetCompanies(companyList)
                        End If
                    End If

                    If groupList IsNot Nothing Then
                        If groupList.Count > 0 Then
                            customCL.SetGroups(groupList)
                        End If
                    End If

                    If opportunityList IsNot Nothing Then
                        If opportunityList.Count > 0 Then
                            customCL.SetOpportunities(opportunityList)
                        End If
                    End If

                    ' Each writable history field is filled in one of two ways: from the activity
                    ' field whose data member equals the field's alias, or, if there is none, from
                    ' the extended entity field found by its display name.
                    For Each cef As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManagerHistory.GetFieldDescriptors

                        ' Read-only history fields are skipped.
                        If Not cef.IsReadOnly Then

                            Dim fd As Act.Framework.Activities.ActivityFieldDescriptor = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorByDataMember(Me.HostFramework, cef.Alias)

                            If fd IsNot Nothing Then


                                Try


                                    '-- *** ADD COMPLEX DATA TYPES HERE IF NEED BE
                                    '-----        Type 
                                    '-----        Priority 

                                    Dim propertyname As String = fd.DisplayName

                                    ' Type and Priority are written as text from ToString; every
                                    ' other matched field gets the raw value.
                                    If propertyname = "Type" Then

                                        cef.SetValue(customCL, fd.GetValue(currentActivity).ToString)

                                    ElseIf propertyname = "Priority" Then

                                        cef.SetValue(customCL, fd.GetValue(currentActivity).ToString)

                                    Else
                                        cef.SetValue(customCL, fd.GetValue(currentActivity))
                                    End If


                                Catch ex2 As Act.Framework.MutableEntities.MutableEntity.FieldCollection.FieldSizeException
                                    ' A value too long for the history field shows a message
                                    ' naming the alias; that field is left empty, the loop goes on
                                    ' and the record is still saved.
                                    MessageBox.Show(ex2.Message & vbCr & vbCr & "Please increase the size of the '" & cef.Alias & "' field in the ActivityHistory table.", "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Catch ex As Exception
                                    Try
                                        ' For any other error, a Text target gets the value
                                        ' retried as a string; other field types only show the
                                        ' message.
                                        If cef.ACTFieldType = Act.Framework.Database.FieldDataType.Text Then
                                            cef.SetValue(customCL, fd.GetValue(currentActivity).ToString)

                                        Else
                                            MessageBox.Show(ex.Message, "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        End If
                                    Catch ex1 As Exception
                                        ' If the string retry also fails, the first error's
                                        ' message is shown, not the retry's.
                                        MessageBox.Show(ex.Message, "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End Try


                                End Try


                            Else


                                ' Fallback path: the history field's display name is looked up in
                                ' the extended activity entity.
                                Dim getcef As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(cef.DisplayName, EntityManagerGallanexExtended)

                                If getcef IsNot Nothing Then

                                    ' The extended entity is fetched in Write mode for each
                                    ' history field that reaches this point, not once per
                                    ' activity.
                                    Dim CustomGallanexExtended As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityDataMode.Write, currentActivity, EntityManagerGallanexExtended, EntityManagerGallanexRelation)

                                    If CustomGallanexExtended IsNot Nothing Then


                                        Try
                                            ' Copies the extended field's value into the history
                                            ' record; size and other errors only show a message
                                            ' for this field.
                                            cef.SetValue(customCL, getcef.GetValue(CustomGallanexExtended))

                                        Catch ex2 As Act.Framework.MutableEntities.MutableEntity.FieldCollection.FieldSizeException
                                            MessageBox.Show(ex2.Message & vbCr & vbCr & "Please increase the size of the '" & cef.Alias & "' field in the ActivityHistory table.", "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Catch ex As Exception

                                            MessageBox.Show(ex.Message, "Activity History", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)


                                        End Try


                                    End If


                                End If

                            End If

                        End If


                    Next

                    ' Saved once after all fields are set; an exception raised outside the
                    ' per-field Try blocks skips this line, so no history record is written.
                    customCL.Update()

                End If

            End If


        Catch ex As Exception
            ' Logs failures from anywhere in the history copy, including the save.
            LogError.Write(ex, "Toolkit:ActivityCleared")
        End Try

    End Sub


#End Region

End Class
