' Resets a tabbed view when new content starts, then rebuilds its toolbar, panels and filter
' controls from stored preferences. The method first clears the cached edit form and the entity
' managers. It then builds PreferencesEntity, the per-entity store, from the current workgroup and
' database. Most later steps read keys from that store or from the shared Preferences store. Keys
' are composed as ViewMode.TabMode plus a suffix, and toolbar visibility is chosen by view mode
' and host table. List, chart and pivot are arranged by component style and then by view mode,
' where the style's writes feed the view mode's reads. Record-manager, date-range and other filter
' controls are restored last, and each section logs its own errors instead of throwing.
Imports DevExpress.Utils
Imports DevExpress.XtraReports.UI
Imports Act.Framework.ComponentModel
Imports Act.Framework.Calendaring
Imports Act.Framework.CustomEntities
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraBars.Docking
Imports Gallanex.Common.ComponentModel
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.RecentList
Imports Gallanex.Common.Views.usrGridExGeneric
Imports Gallanex.Common.Views.EntityControlGridex
Imports Gallanex.Common.Views.EntityControlUtilities
Imports Janus.Windows.GridEX
Imports Act.Framework.Teams
Imports Act.UI.SharedViews
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars.Ribbon
Imports Gallanex.Common.Classes.Preferences_View
Imports Janus.Data
Imports Gallanex.Common.Data
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Gallanex.Common.Utilities.ProgressIndicator
Imports Gallanex.Common.Toolkit.Excel
Imports Gallanex.Common.WebService.CRMApp
Imports Act.Framework.Extensions

Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' this not only "loads", but i consider this the start of a new tabbed content. during
    ''' this stage we clear out all views, lists, etc.  other stuff may be managed here as well..settings, etc
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub LoadPreferences()

        ' The first Try only builds the per-entity preference store. If that fails, the error is
        ' logged and the method carries on, so later reads of PreferencesEntity can fail inside
        ' the second Try and end in its Catch at the end of the method.
        Try

            ' Drops the reference to the sub-entity edit form so that an edit form from the
            ' previous content is not reused with the new one.
            frmSubEntityItemEditGallanex = Nothing

            ' The project, extended and relation entity managers are cleared together, so no
            ' manager object from the previous content survives this reset.
            _EntityManagerProject = Nothing
            _EntityManagerExtended = Nothing
            _EntityManagerRelation = Nothing

            ' Built from the preference path, a backslash, the support folder name and a fixed
            ' toolkit subfolder that ends in a backslash; it is the first argument passed to
            ' Preferences_View below.
            Dim DefaultFolder As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"

            ' reset these settings
            If HostFramework.IsLoggedOn = False Then
                ' When no user is logged on, the workgroup and database values captured at startup
                ' are used. Otherwise the live workgroup path and current database name are read
                ' from the host, so the preference store below follows the database that is open
                ' now.
                CurrentWorkGroupFolder = StartupWorkGroupFolder
                CurrentDatabaseName = StartupCurrentDatabaseName
            Else
                CurrentWorkGroupFolder = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostFramework.CurrentDatabase
            End If

            ' PreferencesEntity is the per-entity store that most keys below are read from and
            ' written to. The Preferences object passed in as its shared preferences holds keys
            ' such as the filter-panel and preview settings. Which of the two stores a key lives
            ' in decides where it has to be changed.
            PreferencesEntity = New Preferences_View(DefaultFolder,
                                                     CurrentWorkGroupFolder,
                                                     CurrentDatabaseName,
                                                     EntityName, Preferences.SharedPreferences, UniquePreferenceFolderName)
        Catch ex As Exception
            ' The error is logged and swallowed, and PreferencesEntity keeps whatever value it
            ' held before this call.
            LogError.Write(ex, "usrGridExControl:PreferencesEntity")
        End Try


        ' Everything from here to the end runs in one Try. An exception in any step without its
        ' own handler skips all remaining steps and is logged at the final Catch together with the
        ' entity name.
        Try

            ' shows the filter panel, or not
            If Preferences.GetValue(EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".FilterPanel") = "TRUE" Then
                Me.UiPanelGroupBottom.Visible = True
            Else
                Me.UiPanelGroupBottom.Visible = False
            End If

            ' The preview panel is offered only in the system single-tab and no-tab modes. Every
            ' other tab mode closes it and detaches the combo handler.
            If EntityTabMode = GallanexEnumorators.EntityTabMode.SystemSingleTab Or
               EntityTabMode = GallanexEnumorators.EntityTabMode.NoTabs Then

                ' shows the preview panel, or not
                If Preferences.GetValue(EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".PreviewPanelTab") = "TRUE" Then

                    ' The panel is reopened first; the table switch below may close it again when
                    ' the host table has no preview source.
                    Me.UiPanelPreview.Closed = False

                    ' events
                    RemoveHandler cboFieldPreviewPanel.SelectedIndexChanged, AddressOf cboFieldPreviewPanel_SelectedIndexChanged

                    ' The saved width is applied only when it parses as a number. The decimal
                    ' result is converted to the integer Width, so 250 gives 250. The parent is
                    ' then set to the same width, so the container and its parent stay equal.
                    If IsNumeric(Preferences.GetValue(EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".PreviewPanelTab" & ".Width")) Then
                        Me.uiPanelPreviewContainer.Width = Convert.ToDecimal(Preferences.GetValue(EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".PreviewPanelTab" & ".Width"))
                        Me.uiPanelPreviewContainer.Parent.Width = Me.uiPanelPreviewContainer.Width
                    End If

                    ' The combo handler is detached before this block and attached again after it.
                    ' The SelectedIndex assignments here therefore do not run
                    ' cboFieldPreviewPanel_SelectedIndexChanged, and a repeated call still ends
                    ' with one subscription. Only Details and FilteredBy views get preview
                    ' content; all other view modes close the panel.
                    Select Case EntityViewMode
                        Case GallanexEnumorators.EntityViewMode.Details,
                            GallanexEnumorators.EntityViewMode.FilteredBy
                            ' Each host table fills the combo only while it is empty, so a second
                            ' call keeps the existing items. Document, Note, History and Activity
                            ' get one fixed caption item. Contact, Company, Opportunity and
                            ' opportunity history list their Memo fields as descriptors. Custom
                            ' sub-entities need an EntityManager, and any other table closes the
                            ' panel.
                            Select Case HostTableName
                                Case ACTData.ACTTableName.Document
                                    ' For Document, the single caption item is added when the
                                    ' combo is empty and is then selected at index 0.
                                    If cboFieldPreviewPanel.Items.Count = 0 Then cboFieldPreviewPanel.Items.Add("Document Preview")
                                    If cboFieldPreviewPanel.Items.Count <> 0 Then cboFieldPreviewPanel.SelectedIndex = 0 Else cboFieldPreviewPanel.SelectedItem.Value = "Document Preview"
                                Case ACTData.ACTTableName.Note
                                    If cboFieldPreviewPanel.Items.Count = 0 Then cboFieldPreviewPanel.Items.Add("Note Details")
                                    If cboFieldPreviewPanel.Items.Count <> 0 Then cboFieldPreviewPanel.SelectedIndex = 0 Else cboFieldPreviewPanel.SelectedItem.Value = "Note Details"
                                Case ACTData.ACTTableName.History
                                    If cboFieldPreviewPanel.Items.Count = 0 Then cboFieldPreviewPanel.Items.Add("History Details")
                                    If cboFieldPreviewPanel.Items.Count <> 0 Then cboFieldPreviewPanel.SelectedIndex = 0 Else cboFieldPreviewPanel.SelectedItem.Value = "History Details"
                                Case ACTData.ACTTableName.Activity
                                    If cboFieldPreviewPanel.Items.Count = 0 Then cboFieldPreviewPanel.Items.Add("Activity Details")
                                    If cboFieldPreviewPanel.Items.Count <> 0 Then cboFieldPreviewPanel.SelectedIndex = 0 Else cboFieldPreviewPanel.SelectedItem.Value = "Activity Details"
                                Case ACTData.ACTTableName.Contact
                                    If cboFieldPreviewPanel.Items.Count = 0 Then
                                        ' Only fields whose ACT type is Memo are offered. A
                                        ' contact table with two memo fields, for example, ends
                                        ' with two descriptor items and the first one selected.
                                        For Each FieldDescriptor As DBFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                                            If FieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then
                                                cboFieldPreviewPanel.Items.Add(FieldDescriptor)
                                            End If
                                        Next
                                    End If
                                    ' Selects the first item only when nothing is selected yet and
                                    ' the list is not empty, so a selection kept from an earlier
                                    ' call survives.
                                    If cboFieldPreviewPanel.SelectedItem Is Nothing And cboFieldPreviewPanel.Items.Count > 0 Then
                                        cboFieldPreviewPanel.SelectedIndex = 0
                                    End If
                                Case ACTData.ACTTableName.Company
                                    If cboFieldPreviewPanel.Items.Count = 0 Then
                                        For Each FieldDescriptor As DBFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                                            If FieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then
                                                cboFieldPreviewPanel.Items.Add(FieldDescriptor)
                                            End If
                                        Next
                                    End If
                                    If cboFieldPreviewPanel.SelectedItem Is Nothing And cboFieldPreviewPanel.Items.Count > 0 Then
                                        cboFieldPreviewPanel.SelectedIndex = 0
                                    End If
                                ' Opportunity history reads its memo fields from the opportunity
                                ' field descriptors, the same source as the Opportunity case
                                ' below.
                                Case ACTData.ACTTableName.OpportunityHistory
                                    If cboFieldPreviewPanel.Items.Count = 0 Then
                                        For Each FieldDescriptor As DBFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                                            If FieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then
                                                cboFieldPreviewPanel.Items.Add(FieldDescriptor)
                                            End If
                                        Next
                                    End If
                                    If cboFieldPreviewPanel.SelectedItem Is Nothing And cboFieldPreviewPanel.Items.Count > 0 Then
                                        cboFieldPreviewPanel.SelectedIndex = 0
                                    End If
                                Case ACTData.ACTTableName.Opportunity
                                    If cboFieldPreviewPanel.Items.Count = 0 Then
                                        For Each FieldDescriptor As DBFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                                            If FieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then
                                                cboFieldPreviewPanel.Items.Add(FieldDescriptor)
                                            End If
                                        Next
                                    End If
                                    If cboFieldPreviewPanel.SelectedItem Is Nothing And cboFieldPreviewPanel.Items.Count > 0 Then
                                        cboFieldPreviewPanel.SelectedIndex = 0
                                    End If
                                Case ACTData.ACTTableName.CustomSubEntityGallanex
                                    ' Custom sub-entity fields come from the entity manager.
                                    ' Without a manager there is no field source, so the preview
                                    ' panel is closed instead.
                                    If Not EntityManager Is Nothing Then

                                        If cboFieldPreviewPanel.Items.Count = 0 Then
                                            For Each FieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                                                If FieldDescriptor.ACTFieldType = Database.FieldDataType.Memo Then
                                                    cboFieldPreviewPanel.Items.Add(FieldDescriptor)
                                                End If
                                            Next
                                        End If
                                        If cboFieldPreviewPanel.SelectedItem Is Nothing And cboFieldPreviewPanel.Items.Count > 0 Then
                                            cboFieldPreviewPanel.SelectedIndex = 0
                                        End If
                                    Else
                                        UiPanelPreview.Closed = True
                                    End If
                                ' Any host table not listed above closes the preview panel.
                                Case Else
                                    UiPanelPreview.Closed = True
                            End Select
                        ' View modes other than Details and FilteredBy close the preview panel
                        ' whatever the table.
                        Case Else
                            UiPanelPreview.Closed = True
                    End Select

                    ' events
                    AddHandler cboFieldPreviewPanel.SelectedIndexChanged, AddressOf cboFieldPreviewPanel_SelectedIndexChanged

                Else
                    ' With the preview preference off, the panel closes and the combo handler is
                    ' detached, so the combo calls no handler until a later load turns the preview
                    ' back on.
                    UiPanelPreview.Closed = True
                    ' events
                    RemoveHandler cboFieldPreviewPanel.SelectedIndexChanged, AddressOf cboFieldPreviewPanel_SelectedIndexChanged
                End If

            Else
                ' Tab modes that never offer a preview close it and detach the handler in the same
                ' way.
                UiPanelPreview.Closed = True
                ' events
                RemoveHandler cboFieldPreviewPanel.SelectedIndexChanged, AddressOf cboFieldPreviewPanel_SelectedIndexChanged
            End If

            ' shows
            Select Case EntityViewMode
                ' Toolbar buttons are set per view mode. Within a branch the last assignment to an
                ' item wins, so later table-specific blocks override earlier defaults. The Windows
                ' host check after this Select can still force the details-panel button on.
                Case GallanexEnumorators.EntityViewMode.Details

                    ' The shared EditMode key chooses between two button sets. Any value other
                    ' than DETAILS, including empty, gives the full set with the details-panel
                    ' button, record navigator and filter and duplicate buttons. DETAILS hides the
                    ' details-panel button and sets a shorter list.
                    If Preferences.GetValue("SubEntity.DetailsView.EditMode") <> "DETAILS" Then

                        bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                        bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                        bbResetPanels.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbViewToolbar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbShowFor.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                        ' Turns on the grid's own record navigator alongside the toolbar
                        ' navigation buttons.
                        Me.usrGridExGeneric.GridEX.RecordNavigator = True
                        bbSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        ' LOOKUPS
                        bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbLookupAll.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        ' Custom sub-entities get no "lookup new" button here, and they also lose
                        ' scan-for-duplicates and attach further down.
                        If Me.HostTableName = ACTData.ACTTableName.CustomSubEntityGallanex Then
                            bbLookupNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        Else
                            bbLookupNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        End If

                        ' Inside this branch the view mode is always Details, so only the table
                        ' decides. Activity and History hide the filter-panel button; every other
                        ' table shows it.
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.Details And Me.HostTableName = ACTData.ACTTableName.Activity Then
                            bbShowPanelFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                        ElseIf EntityViewMode = GallanexEnumorators.EntityViewMode.Details And Me.HostTableName = ACTData.ACTTableName.History Then
                            bbShowPanelFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        Else
                            bbShowPanelFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        End If

                        If Me.HostTableName = ACTData.ACTTableName.CustomSubEntityGallanex Then
                            bbScanforDuplicate.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        Else
                            bbScanforDuplicate.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        End If

                    Else
                        ' DETAILS edit mode hides the details-panel button but keeps list,
                        ' details, navigation, save, reset, toolbar and lookups visible. The
                        ' filter-panel, duplicate and "lookup all" buttons keep their previous
                        ' state.
                        bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                        bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbResetPanels.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbViewToolbar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        ' LOOKUPS
                        bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    End If

                    ' Attach
                    If Me.HostTableName = ACTData.ACTTableName.CustomSubEntityGallanex Then
                        ' Attach is set after both edit-mode paths, so it applies to either one:
                        ' it is hidden only for custom sub-entities.
                        bbAttach.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Else
                        bbAttach.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    End If
                ' FilteredBy always shows date range, show-for, users and run-math, and hides
                ' "lookup all". The table checks below run in order, and each can override the one
                ' before it.
                Case GallanexEnumorators.EntityViewMode.FilteredBy

                    bbDateRange.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbShowFor.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbUsers.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbLookupAll.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbRunMath.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    If Me.HostTableName = ACTData.ACTTableName.CustomSubEntityGallanex Then
                        bbLookupNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Else
                        bbLookupNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    End If

                    ' Activity in FilteredBy shows the details-panel button but hides every
                    ' navigation button. bbNavBack is set Always and then Never, so it ends
                    ' hidden.
                    If Me.HostTableName = ACTData.ACTTableName.Activity Then
                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                        bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    End If

                    ' Among custom sub-entities, only the entity named PRODUCT_SERVICE loses the
                    ' lookups button. Every custom sub-entity loses scan-for-duplicates, while
                    ' other tables keep it.
                    If Me.HostTableName = ACTData.ACTTableName.CustomSubEntityGallanex Then
                        ' LOOKUPS
                        If EntityName = "PRODUCT_SERVICE" Then
                            bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        Else
                            bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        End If
                        bbScanforDuplicate.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Else
                        bbScanforDuplicate.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    End If

                    ' Note and History come last, so their settings win. Lookups and "lookup new"
                    ' end hidden even though earlier lines showed them, and the grid record
                    ' navigator is turned on.
                    If Me.HostTableName = ACTData.ACTTableName.Note Or Me.HostTableName = ACTData.ACTTableName.History Then
                        bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                        bbResetPanels.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbViewToolbar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        Me.usrGridExGeneric.GridEX.RecordNavigator = True
                        bbSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        ' Lookups
                        bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbLookupNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    End If

                ' CustomView hides all navigation buttons, including bbNavBack, which was shown
                ' two lines earlier. It shows the layouts, documents, export, attach, open-parent
                ' and new buttons.
                Case GallanexEnumorators.EntityViewMode.CustomView ' custom forms, usually
                    bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    Me.bbOptionsColor.ImageIndex = 3
                    bbLayouts.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbDateRange.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbShowFor.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbUsers.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbDocuments.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOppPostToQuickBooks.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOppConvertToProject.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbAttach.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOpenParent.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbResetPanels.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbViewToolbar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbExportExcel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                ' Calendar and Quick set the same items to the same values, item for item, so a
                ' change to one branch leaves the two different unless it is repeated in the
                ' other.
                Case GallanexEnumorators.EntityViewMode.Calendar

                    bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbDateRange.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbShowFor.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbLayouts.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbUsers.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ' LOOKUPS
                    bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' OPTIONS
                    bbOptionsColor.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' RUN MATH
                    bbAttach.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOpenParent.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbRunMath.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' Export, documents and new stay hidden in Calendar, while save, both lookup
                    ' buttons and the filter-panel button are shown.
                    bbExportExcel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbDocuments.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    bbOppPostToQuickBooks.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOppConvertToProject.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    bbLookupAll.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbLookupNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' OPTONS
                    bbSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOptionsRight.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    bbShowPanelFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                ' Quick uses the same button set as the Calendar case above.
                Case GallanexEnumorators.EntityViewMode.Quick

                    bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbDateRange.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbShowFor.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbLayouts.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbUsers.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ' LOOKUPS
                    bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' OPTIONS
                    bbOptionsColor.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbAttach.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOpenParent.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ' RUN MATH
                    bbRunMath.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbExportExcel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbDocuments.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    bbOppPostToQuickBooks.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOppConvertToProject.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    bbNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    bbLookupAll.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbLookupNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' OPTONS
                    bbSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bbOptionsRight.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    bbShowPanelFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                ' The remaining view modes, such as List, Lookup, Detached and None, share this
                ' branch. Note, History and Activity always show the details-panel button; other
                ' tables show it only in Lookup mode.
                Case Else

                    If HostTableName = ACTData.ACTTableName.Note Or HostTableName = ACTData.ACTTableName.History Or HostTableName = ACTData.ACTTableName.Activity Then
                        bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    Else
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.Lookup Then ' Custom Entity
                            Me.bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        Else
                            Me.bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        End If
                    End If

                    ' Lookup keeps full record navigation. Every other mode here hides the
                    ' navigation buttons and shows the date range, show-for and users buttons
                    ' instead.
                    If EntityViewMode = GallanexEnumorators.EntityViewMode.Lookup Then ' Custom Entity
                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    Else
                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                        bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                        bbDateRange.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbShowFor.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        bbUsers.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    End If
                    ' LOOKUPS
                    bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ' Reset-panels is hidden for every view mode in this branch, while the toolbar
                    ' toggle stays visible.
                    bbResetPanels.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    bbViewToolbar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' Compares the upper-cased entity name with the upper-cased enum names.
                    ' Contact, company and group leave the buttons as they are. Only the
                    ' opportunity entity hides the QuickBooks posting and convert-to-project
                    ' buttons here.
                    Select Case EntityName.ToUpper
                        Case GallanexEnumorators.ParentEntity.CONTACT.ToString.ToUpper,
                             GallanexEnumorators.ParentEntity.COMPANY.ToString.ToUpper,
                             GallanexEnumorators.ParentEntity.[GROUP].ToString.ToUpper

                        Case GallanexEnumorators.ParentEntity.OPPORTUNITY.ToString.ToUpper

                            bbOppPostToQuickBooks.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                            bbOppConvertToProject.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        Case Else

                    End Select

            End Select

            ' let user disable when running via windows, not via thin client.
            If Me.HostApplicationType = GallanexEnumorators.HostApplicationType.Windows Then
                ' Under a Windows host the details-panel button is made visible after every
                ' branch, and nothing later in this method hides it for that host.
                Me.bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            End If

            ' load for lookup
            Me.LoadColumnDropDown()

            ' layout paaras
            Call Me.LayoutLoadGridEx()

            ' this should be called by the parent, loadgridex
            Try

                ' Component style decides which of list, chart and pivot are shown. The three
                ' single-view styles also write the List, Chart and Pivot Visible keys, which the
                ' view-mode block below reads back. For example, ListOnly followed by Details ends
                ' with ShowList(True), ShowPivot(False) and ShowChart(False). All and unknown
                ' styles leave the stored values untouched.
                Select Case Me.ComponentStyle

                    Case GallanexEnumorators.GallanexViewStyle.ListOnly

                        ShowFilterPanels(False)
                        ' In list-only style the toolbar follows showToolbarComponent instead of
                        ' being forced off, as it is in the chart and pivot styles.
                        ShowToolbar(Me.showToolbarComponent) ' sets from datstore
                        ShowChart(False)
                        ShowPivot(False)

                        GridExVisible(True)

                        ' Collapsing Panel1 of the split container hides the layout pane in
                        ' list-only style.
                        Me.SplitContainerGrid.Panel1Collapsed = True ' hide layout
                        ' find mode
                        Me.usrGridExGeneric.uiPanelFindVisibleMode = False

                        ' set to default settings
                        pnlSliderStyle.Visible = showModePanelComponent
                        ' These values are overwritten on every load in this style, so an earlier
                        ' chart or pivot choice stored for this view and tab mode is not kept.
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".List.Visible", "TRUE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Chart.Visible", "FALSE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Pivot.Visible", "FALSE")

                    Case GallanexEnumorators.GallanexViewStyle.ChartOnly

                        ShowFilterPanels(False)
                        ShowToolbar(False) ' not needed
                        ShowChart(True)
                        ShowPivot(False)
                        GridExVisible(False)

                        ' When the chart panel sits inside a parent group, the group is set to
                        ' Fill; otherwise the panel itself is set to Fill.
                        If Not Me.uiPanelChart.ParentGroup Is Nothing Then
                            Me.uiPanelChart.ParentGroup.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill
                        Else
                            Me.uiPanelChart.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill
                        End If

                        ' Chart-only and pivot-only always show the slider panel, while list-only
                        ' takes its visibility from showModePanelComponent.
                        pnlSliderStyle.Visible = True

                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".List.Visible", "FALSE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Chart.Visible", "TRUE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Pivot.Visible", "FALSE")

                    ' Pivot-only mirrors chart-only, with the pivot panel (or its parent group)
                    ' filling the area.
                    Case GallanexEnumorators.GallanexViewStyle.PivotOnly

                        ShowFilterPanels(False)
                        ShowToolbar(False) ' not needed
                        ShowChart(False)
                        ShowPivot(True)
                        GridExVisible(False)

                        If Not Me.uiPanelPivot.ParentGroup Is Nothing Then
                            Me.uiPanelPivot.ParentGroup.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill
                        Else
                            Me.uiPanelPivot.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill
                        End If

                        pnlSliderStyle.Visible = True
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".List.Visible", "FALSE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Chart.Visible", "FALSE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Pivot.Visible", "TRUE")

                    Case GallanexEnumorators.GallanexViewStyle.All


                    Case Else

                End Select

                ' List, None, Detached, VIEW1 and VIEW2 take no action here. Details, Quick,
                ' FilteredBy and CustomView arrange their panels below.
                Select Case Me.EntityViewMode

                    Case GallanexEnumorators.EntityViewMode.List

                    Case GallanexEnumorators.EntityViewMode.None

                    Case GallanexEnumorators.EntityViewMode.Detached

                    Case GallanexEnumorators.EntityViewMode.Details
                        ' Details closes the date, users, both custom, query and color-rule panels
                        ' before list, pivot and chart are restored.
                        Me.uiPanelDates.Closed = True
                        Me.uiPanelUsers.Closed = True
                        Me.uiPanelCustom1.Closed = True
                        Me.uiPanelCustom2.Closed = True
                        Me.uiPanelQuery.Closed = True
                        Me.uiPanelColorRules.Closed = True

                        ' Empty keys are seeded first, with list TRUE and pivot and chart FALSE,
                        ' so a first visit shows just the list and stores those defaults.
                        If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".List.Visible") = "" Then Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".List.Visible", "TRUE")
                        If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".Pivot.Visible") = "" Then Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".Pivot.Visible", "FALSE")
                        If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".Chart.Visible") = "" Then Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".Chart.Visible", "FALSE")

                        ' Anything other than FALSE counts as visible here. A value such as 1
                        ' shows the pivot or chart, unlike the FilteredBy branch, which needs
                        ' TRUE.
                        Call Me.ShowList(IIf(Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".List.Visible") = "FALSE", False, True))
                        Call Me.ShowPivot(IIf(Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".Pivot.Visible") = "FALSE", False, True))
                        Call Me.ShowChart(IIf(Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".Chart.Visible") = "FALSE", False, True))

                        ' When the per-entity FilterRow key is TRUE, the grid filter row is set to
                        ' automatic; any other value switches it off.
                        If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow") = "TRUE" Then
                            FilterRowUpdateUI(FilterMode.Automatic)
                        Else
                            FilterRowUpdateUI(FilterMode.None)
                        End If

                        ' controls whether or not to drag the panels when user click on a panel
                        If PreferencesEntity.GetValue(EntityViewMode.ToString() & "." & EntityTabMode.ToString & ".Panels.Filter.Locked") = "TRUE" Then
                            Me.UIPanelManager1.AllowPanelDrag = False
                            Me.UIPanelManager1.AllowPanelDrop = False
                            Me.uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                            Me.uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        Else
                            Me.UIPanelManager1.AllowPanelDrag = True
                            Me.UIPanelManager1.AllowPanelDrop = True
                            Me.uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                            Me.uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        End If

                        'whether to show a panel...associates with this property "Show." & usrGridEx.Entityname & "." & "FilterPanel"
                        'defined in usrOptionsGridPreferences.vb
                        If Me.Preferences.GetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Show." & Me.EntityDisplayName & ".FilterPanel") = "TRUE" Then
                            Me.ShowFilterPanels(True)
                        Else
                            Me.ShowFilterPanels(False)
                        End If

                        'The chart panel has a caption, based on user preference
                        If PreferencesEntity.GetValue(EntityViewMode.ToString() & "." & EntityTabMode.ToString & ".Panels.Chart.Caption") = "TRUE" Then
                            Me.uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            Me.uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        End If

                        'The pivot panel has a caption, based on user preference
                        If PreferencesEntity.GetValue(EntityViewMode.ToString() & "." & EntityTabMode.ToString & ".Panels.Pivot.Caption") = "TRUE" Then
                            Me.uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            Me.uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        End If

                    ' Quick view loads saved panel layouts unless a SafeMode.txt file exists under
                    ' the support folder. It then hides the filter panels, whatever the loaded
                    ' layout set.
                    Case GallanexEnumorators.EntityViewMode.Quick

                        Dim strSafeModeFile As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\SafeMode.txt"
                        If Not File.Exists(strSafeModeFile) Then Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                        ShowFilterPanels(False)

                    ' In FilteredBy the filter panels follow the shared key, as they do in
                    ' Details.
                    Case GallanexEnumorators.EntityViewMode.FilteredBy

                        If Preferences.GetValue(Me.EntityViewMode.ToString + "." & EntityTabMode.ToString & ".Show." & Me.EntityDisplayName & ".FilterPanel") = "TRUE" Then
                            Me.ShowFilterPanels(True)
                        Else
                            Me.ShowFilterPanels(False)
                        End If

                        ' Saved layouts load only when the lock key is FALSE. An unset key loads
                        ' nothing, and because the lock test below checks for TRUE, an unset key
                        ' also leaves the panels draggable.
                        If PreferencesEntity.GetValue(EntityViewMode.ToString() & "." & EntityTabMode.ToString & ".Panels.Filter.Locked") = "FALSE" Then
                            Dim strSafeModeFile As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\SafeMode.txt"
                            If Not File.Exists(strSafeModeFile) Then Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                        End If

                        ' Contact, Company and both opportunity tables label the query panel
                        ' Lookup. Activity hides that panel and the filter buttons. Other tables
                        ' label it Filters and restyle the Lookup column's button.
                        If HostTableName = ACTData.ACTTableName.Contact Or HostTableName = ACTData.ACTTableName.Company Or HostTableName = ACTData.ACTTableName.OpportunityHistory Or HostTableName = ACTData.ACTTableName.Opportunity Then
                            Me.uiPanelQuery.Visible = True
                            Me.uiPanelQuery.Text = "Lookup"
                        ElseIf HostTableName = ACTData.ACTTableName.Activity Then
                            Me.uiPanelQuery.Visible = False
                            Me.uiPanelQuery.Closed = True
                            ' For Activity the filter button panel is hidden along with the query
                            ' panel.
                            Me.pnlFilterButtons.Visible = False
                        Else
                            Me.uiPanelQuery.Visible = True
                            Me.uiPanelQuery.Text = "Filters"
                            ' Only the first column keyed Lookup is changed: its button text
                            ' becomes Apply and its width 50, and then the loop stops.
                            For Each objColumn As GridEXColumn In Me.GridEX_Queries.RootTable.Columns
                                If objColumn.Key = "Lookup" Then
                                    objColumn.ButtonText = " Apply"
                                    objColumn.Width = 50
                                    Exit For
                                End If
                            Next
                        End If

                        ' Unlike Details, the pivot and chart show here only for TRUE, while the
                        ' list shows for anything but FALSE. No defaults are seeded, so an unset
                        ' pivot key leaves the pivot hidden.
                        Call Me.ShowList(IIf(Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".List.Visible") = "FALSE", False, True))
                        Call Me.ShowPivot(IIf(Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".Pivot.Visible") = "TRUE", True, False))
                        Call Me.ShowChart(IIf(Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString() + "." & EntityTabMode.ToString & ".Chart.Visible") = "TRUE", True, False))

                        ' The automatic filter row is used only while uiPanelFilter is hidden, so
                        ' the filter row and the filter panel are not active at the same time.
                        If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow") = "TRUE" Then
                            If Not uiPanelFilter.Visible Then
                                FilterRowUpdateUI(FilterMode.Automatic)
                            Else
                                FilterRowUpdateUI(FilterMode.None)
                            End If
                        Else
                            FilterRowUpdateUI(FilterMode.None)
                        End If

                        ' controls whether or not to drag the panels when user click on a panel
                        If PreferencesEntity.GetValue(EntityViewMode.ToString() & "." & EntityTabMode.ToString & ".Panels.Filter.Locked") = "TRUE" Then
                            Me.UIPanelManager1.AllowPanelDrag = False
                            Me.UIPanelManager1.AllowPanelDrop = False
                            Me.uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                            Me.uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        Else
                            Me.UIPanelManager1.AllowPanelDrag = True
                            Me.UIPanelManager1.AllowPanelDrop = True
                            Me.uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                            Me.uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        End If

                        'The chart panel has a caption, based on user preference
                        If PreferencesEntity.GetValue(EntityViewMode.ToString() & "." & EntityTabMode.ToString & ".Panels.Chart.Caption") = "TRUE" Then
                            Me.uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            Me.uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        End If

                        'The pivot panel has a caption, based on user preference
                        If PreferencesEntity.GetValue(EntityViewMode.ToString() & "." & EntityTabMode.ToString & ".Panels.Pivot.Caption") = "TRUE" Then
                            Me.uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            Me.uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        End If

                        ' Splitter settings have their own handler, so a failure here is logged
                        ' with the entity name and the remaining FilteredBy steps still run.
                        Try
                            ' Any value other than Horizontal, including empty, gives a vertical
                            ' split.
                            If PreferencesEntity.GetValue("Splitter.Orientation") = "Horizontal" Then
                                Me.SplitContainerSetOrientation(System.Windows.Forms.Orientation.Horizontal)
                            Else
                                Me.SplitContainerSetOrientation(System.Windows.Forms.Orientation.Vertical)
                            End If

                            ' A non-empty distance is parsed as an integer. Text that does not
                            ' parse, such as 120px, is ignored by the inner Catch, and the current
                            ' distance stays.
                            If PreferencesEntity.GetValue("Splitter.Distance") <> String.Empty Then
                                Dim intSplitterDistance As Integer = 0
                                Try
                                    intSplitterDistance = Convert.ToInt32(PreferencesEntity.GetValue("Splitter.Distance"))
                                    Me.SplitContainerSetSize(intSplitterDistance)
                                Catch ex As Exception
                                End Try
                            End If

                            ' Panel2 is shown and Panel1 collapsed after the distance is applied,
                            ' so the layout pane ends hidden whatever the orientation.
                            Me.SplitContainerGrid.Panel2Collapsed = False
                            Me.SplitContainerGrid.Panel1Collapsed = True

                        Catch ex As Exception
                            LogError.Write(ex, "usrGridExControl:LoadPreferences:splitter " & EntityName)
                        End Try

                        ' Under the Act host, record tables get the details button captioned with
                        ' the display name and sized from the host's current view. The block then
                        ' hides the list, details, details-panel and navigation buttons and shows
                        ' attach, open-parent and lookups. bbShowDetailsPanel therefore ends
                        ' hidden, although it was set visible just before.
                        If Me.HostApplicationType = GallanexEnumorators.HostApplicationType.Act Then
                            Select Case Me.HostTableName
                                Case ACTData.ACTTableName.Contact, ACTData.ACTTableName.Company, ACTData.ACTTableName.OpportunityHistory, ACTData.ACTTableName.Opportunity
                                    Me.bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                                    Dim CustomSizeVariable As Boolean = True ' so modules that calls into objects can "flag" to reset size of gridcontrol
                                    ' adjust the size of dynamically built process on gridex
                                    ' the "CurrentViewName" can be "used" by an implementor if they change gridcontrol settings ofen, like showing/hiding details, etc.
                                    ' that may change the overall "flow".  for example, contact expanded in windows was caused by refreshing the lookupbar.
                                    ' this should not affect thin clients until proven otherwise
                                    bbDetails.Caption = Me.EntityDisplayName

                                    ' The view names are compared exactly. The contact, company
                                    ' and group list views give 60 by 32, the opportunity view
                                    ' gives 80 by 32, and any other view keeps the button's
                                    ' current size.
                                    Select Case Me.HostApplication.CurrentViewName

                                        Case "Act.UI.IContactListView"
                                            bbDetails.Size = New System.Drawing.Size(60, 32)
                                        Case "Act.UI.ICompanyListView"
                                            bbDetails.Size = New System.Drawing.Size(60, 32)
                                        Case "Act.UI.IGroupListView"
                                            bbDetails.Size = New System.Drawing.Size(60, 32)
                                        Case "Act.UI.IOpportunityView"
                                            bbDetails.Size = New System.Drawing.Size(80, 32)
                                        Case Else
                                    End Select


                                    Me.bbList.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                    Me.bbDetails.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                    Me.bbShowDetailsPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                                    Me.bbNavBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                    Me.bbNavFirst.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                    Me.bbNavPosition.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                    Me.bbNavNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                    Me.bbNavLast.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                                    Me.bbAttach.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                                    Me.bbOpenParent.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                                    ' LOOKUPS
                                    Me.bbLookups.Visibility = DevExpress.XtraBars.BarItemVisibility.Always


                                Case Else


                            End Select

                        End If

                    Case GallanexEnumorators.EntityViewMode.VIEW1

                    ' CustomView forces the automatic filter row and turns off the total row. It
                    ' stores PanelFind as FALSE, hides the find panel and auto-hides the filter
                    ' panels. None of these settings are read from preferences.
                    Case GallanexEnumorators.EntityViewMode.CustomView

                        FilterRowUpdateUI(FilterMode.Automatic)
                        Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.False


                        ' PanelFind is written to the per-entity store so the stored value matches
                        ' the hidden find panel.
                        PreferencesEntity.SetValue("PanelFind", "FALSE")
                        Me.usrGridExGeneric.uiPanelFindVisibleMode = False
                        Call Me.AutoHideFilterPanels(True)

                    Case GallanexEnumorators.EntityViewMode.VIEW2

                End Select

            Catch ex As Exception
                ' This block logs with its own tag, so failures in the view-style and view-mode
                ' blocks can be told apart from those caught at the end of the method.
                LogError.Write(ex, "usrEntityGridEx:New:LoadPreferences")
            End Try

            ' clears out panel find
            Call Me.UpdatePanelFind()

            ' update user count
            ' filter preferences
            Try

                ' The record-manager combo is rebuilt from scratch with its handler detached, so
                ' clearing and selecting items does not run
                ' cboFilterRecordManager_SelectedIndexChanged. The handler is attached again at
                ' the end of this Try.
                RemoveHandler cboFilterRecordManager.SelectedIndexChanged, AddressOf cboFilterRecordManager_SelectedIndexChanged
                Me.cboFilterRecordManager.Items.Clear()
                ' Name and Value refer to the ObjectNamed properties of the items added below.
                Me.cboFilterRecordManager.DisplayMember = "Name"
                Me.cboFilterRecordManager.ValueMember = "Value"

                ' The fixed entries carry values 0 for Select All and 1 for Select None. One entry
                ' per team follows, with the team ID as its value and a Team: prefix on its name.
                Me.cboFilterRecordManager.Items.Add(New ObjectNamed(0, "Select All"))
                Me.cboFilterRecordManager.Items.Add(New ObjectNamed(1, "Select None"))

                Dim strNewBookmark As String


                ' Teams are listed only when a user is logged on; otherwise the combo holds just
                ' the two fixed entries.
                If HostFramework.IsLoggedOn Then
                    For Each objTeam As Team In HostFramework.Teams.Teams
                        Me.cboFilterRecordManager.Items.Add(New ObjectNamed(objTeam.ID, "Team: " & objTeam.Name))
                    Next
                End If
                ' is new
                strNewBookmark = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentAvailableUserField")

                ' set index to 0 for all
                Me.cboFilterRecordManager.SelectedIndex = 0
                ' now go to last bookmark
                For Each objFilterNamed As ObjectNamed In Me.cboFilterRecordManager.Items
                    ' The stored bookmark is compared with each item's Value as upper-case text. A
                    ' stored 1 selects Select None. With no match, the index stays at 0, Select
                    ' All.
                    If objFilterNamed.Value.ToString.ToUpper = strNewBookmark.ToUpper Then
                        Me.cboFilterRecordManager.SelectedItem = objFilterNamed
                        Exit For
                    End If
                Next
                AddHandler cboFilterRecordManager.SelectedIndexChanged, AddressOf cboFilterRecordManager_SelectedIndexChanged

            Catch ex As Exception
                LogError.Write(ex, "LoadPreferences:cboFilterRecordManager")
            End Try

            ' activity path dates
            Call Me.LoadPreferencesDateFields()

            Call Me.LoadPreferencesCustomPickList_1()
            Call Me.LoadPreferencesCustomPickList_2()

            ' The find panel is refreshed a second time, after the date fields and pick lists have
            ' been loaded.
            Call Me.UpdatePanelFind()


            ' load calendar functions
            Try
                ' The two activity type sets are loaded from their XML files only for the Activity
                ' table; for other tables these fields keep whatever they held.
                If Me.HostTableName = ACTData.ACTTableName.Activity Then
                    odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(Me.HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                    odsTypesProjects = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(Me.HostFramework, Preferences.xmlFileNameCalendarTypesProjects, False)
                End If
            Catch ex As Exception
                LogError.Write(ex, "usrGridExControl:LoadPreferences:xmlFileNameCalendarTypesEditForm " & EntityName)
            End Try

            ' Touch scrolling is on when the shared key is TRUE. It is also forced on for a mobile
            ' computer, whatever the key says.
            If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then
                IsWindowsTouchScroll = True
            Else
                IsWindowsTouchScroll = False
            End If
            If Gallanex.Common.Utilities.Computer.isMobile Then
                IsWindowsTouchScroll = True
            End If

            ' Dynamic memberships are used only when the shared key is TRUE.
            If Preferences.GetValue("UseDynamicMemberships") = "TRUE" Then
                IsUseDynamicMemberships = True
            Else
                IsUseDynamicMemberships = False
            End If

            ' VB evaluates Not before Or here, so the show-for item and its popup repository item
            ' are removed unless the tab mode is the system single tab and an EntityManager
            ' exists. The item's caption is blanked before it is removed from the bar manager.
            If Not EntityTabMode = GallanexEnumorators.EntityTabMode.SystemSingleTab Or Me.EntityManager Is Nothing Then
                Try
                    BarManager.RepositoryItems.Remove(riccPopupShowFor)
                    Me.bbShowFor.Caption = String.Empty
                    BarManager.Items.Remove(Me.bbShowFor)

                Catch ex As Exception
                    ' A failure during removal is logged and loading continues.
                    LogError.Write(ex, "usrViewGeneric_Load:RepositoryItems")
                End Try
            End If

            ' In no-tab mode the saved date range index is restored into the grid date combo, but
            ' only when that combo has items.
            If EntityTabMode = Utilities.GallanexEnumorators.EntityTabMode.NoTabs Then
                Dim strDateRange As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange")
                'Daterange Combobox
                If Me.GridEX_DateRange.Items.Count > 0 Then
                    ' The stored string is converted to an index: empty gives 0 and 3 gives index
                    ' 3. A non-numeric stored value raises a conversion error, which the outer
                    ' Catch logs while skipping the remaining steps.
                    Me.GridEX_DateRange.SelectedIndex = IIf(strDateRange = String.Empty, 0, strDateRange)
                End If

                ' For Activity in FilteredBy, when the shared AlwaysStartupOnTodaysDate key is
                ' TRUE, index 1 is forced and written back. The stored range is therefore replaced
                ' on every load while that key is set.
                If HostTableName = ACTData.ACTTableName.Activity Then
                    If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.FilteredBy Then
                        If Preferences.GetValue("Calendar.AlwaysStartupOnTodaysDate") = "TRUE" Then
                            strDateRange = "1"
                            Me.GridEX_DateRange.SelectedIndex = IIf(strDateRange = String.Empty, 0, strDateRange)
                            PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateRange", "1")
                        End If
                    End If
                End If
            Else
                ' Tabbed modes set both the grid date combo and lstDateRanges to the same index
                ' and copy the list's selected value to bbDateRange. The Note/History path and the
                ' path for other tables run the same steps. Nothing is selected when the grid
                ' combo has no items.
                Dim strDateRange As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange")
                If HostTableName = ACTData.ACTTableName.Note Or HostTableName = ACTData.ACTTableName.History Then
                    If Me.GridEX_DateRange.Items.Count > 0 Then
                        Me.GridEX_DateRange.SelectedIndex = IIf(strDateRange = String.Empty, 0, strDateRange)
                        Me.lstDateRanges.SelectedIndex = IIf(strDateRange = String.Empty, 0, strDateRange)
                        bbDateRange.EditValue = Me.lstDateRanges.SelectedValue
                    End If
                Else
                    If Me.GridEX_DateRange.Items.Count > 0 Then
                        Me.GridEX_DateRange.SelectedIndex = IIf(strDateRange = String.Empty, 0, strDateRange)
                        Me.lstDateRanges.SelectedIndex = IIf(strDateRange = String.Empty, 0, strDateRange)
                        bbDateRange.EditValue = Me.lstDateRanges.SelectedValue
                    End If
                End If
                ' Show-for is reset to Contact on every tabbed load, whatever was chosen before.
                bbShowFor.EditValue = "Contact"
            End If

            ' Auto-hide is applied last, after all panels have been shown or hidden above, so it
            ' acts on their final state.
            If PreferencesEntity.GetValue(EntityViewMode.ToString() & "." & EntityTabMode.ToString & ".Panels.Filter.AutoHide") = "TRUE" Then
                Call Me.AutoHideFilterPanels(True)
            End If

        Catch ex As Exception
            ' Logs with the entity name. Any step that was skipped because of the exception stays
            ' at its previous state until the next load.
            LogError.Write(ex, "usrGridExControl:LoadPreferences: " & Me.EntityName)
        End Try


    End Sub

End Class
