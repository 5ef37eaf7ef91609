' Handles the menu, toolbar and panel commands of the opportunity list control, and keeps its grid
' layout, filters and view preferences persisted between sessions. Most handlers act on the shared
' grid usrGridExOpps.GridEX_Opps and then write its layout to an XML file under
' PreferencesOLP.AppLayoutFolder, keyed by the current EntityViewMode, or store a flag through
' PreferencesOLP.SetValue as the strings TRUE or FALSE. Panel and toolbar arrangements are saved
' through PanelSaveLayouts and ToolbarFunctions when they change. The expand and collapse commands
' share the ExpandMode counter. SetMenuConditions recomputes menu state from the grid's selection
' and view, and most failures go to LogError instead of being raised.
#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Shared.Collections
Imports Act.Shared.Licensing
Imports Act.Framework.CustomEntities
Imports Act.Framework.Deduplication
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Act.Shared.UICore

Imports DevExpress.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data



Imports DevComponents.DotNetBar2
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.CalendarCombo
Imports Janus.Windows.Ribbon
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data

#End Region

Partial Public Class UsrViewOpportunityList

#Region "Create base layout : CreateBaseLayout"

    ''' <summary>
    ''' Keeps two layout files in step with the grid. On the first run no factory file exists, so
    ''' the grid's current layout becomes the factory layout. On later runs the factory file is
    ''' loaded into the grid and written back out as the base layout, so the base layout is reset to
    ''' factory each time. The mGrid argument is not read; the method always works on
    ''' usrGridExOpps.GridEX_Opps. The filter editor is reloaded last so it reflects whatever layout
    ''' the grid now holds.
    ''' </summary>
    Friend Sub CreateBaseLayout(mGrid As Janus.Windows.GridEX.GridEX)
        If Not IO.File.Exists(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameBaseLayoutFactory) Then
            GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameBaseLayoutFactory, usrGridExOpps.GridEX_Opps)
        Else
            ' Loading passes the color-rule data members and the opportunity table name so that
            ' conditional formatting and columns can be bound while the layout is applied.
            GridExFunctions.GridExLoadLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameBaseLayoutFactory, String.Empty, usrGridExOpps.GridEX_Opps, HostFramework, GetDataMembersColorRule(), ACTData.ACTTableName.Opportunity, Nothing)
            GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameBaseLayout, usrGridExOpps.GridEX_Opps)
        End If
        FilterEditor1.Reload()
    End Sub

#End Region


    ''' <summary>
    ''' Writes one predefined lookup query file that selects contacts whose edit date falls within
    ''' the last 7 days. It is a single criteria item on TBL_CONTACT.EDITDATE with the WithinLast
    ''' operator, no parentheses, and End as the closing logical operator.
    ''' </summary>
    Private Sub CreateDefaultLookups()
        Dim FileNameSQL As String

        FileNameSQL = PreferencesOLP.AppLookupFolder & "Edit Date WithinLast 7.qry"
        ' FileMode.Create replaces any existing file of the same name, so each call rewrites the
        ' query from scratch. No handler surrounds these calls, so an I/O failure, such as a
        ' missing lookup folder, propagates to the caller.
        Dim fs2 As New System.IO.FileStream(FileNameSQL, IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim sw2 As New System.IO.StreamWriter(fs2)
        sw2.WriteLine("<?xml version='1.0' encoding='utf-8'?>")
        sw2.WriteLine("<lookups>")
        sw2.WriteLine("  <lookup>")
        sw2.WriteLine("    <criteria>")
        sw2.WriteLine("      <criteriaItem>")
        sw2.WriteLine("        <columnId>9a9c9cf0-778e-4c69-a4b9-fab4f98ab021</columnId>")
        sw2.WriteLine("        <tableName>TBL_CONTACT</tableName>")
        sw2.WriteLine("        <columnName>EDITDATE</columnName>")
        sw2.WriteLine("        <tableDisplayName>Contact</tableDisplayName>")
        sw2.WriteLine("        <columnDisplayName>Edit Date</columnDisplayName>")
        sw2.WriteLine("        <domain>DateTime</domain>")
        sw2.WriteLine("        <operator>WithinLast</operator>")
        sw2.WriteLine("        <leftParentheses>0</leftParentheses>")
        sw2.WriteLine("        <rightParentheses>0</rightParentheses>")
        sw2.WriteLine("        <values>")
        sw2.WriteLine("          <value type='string'>")
        ' The day count is written as a string value inside CDATA, which matches the value
        ' type='string' attribute on the enclosing element.
        sw2.WriteLine("            <dataItem><![CDATA[7]]></dataItem>")
        sw2.WriteLine("          </value>")
        sw2.WriteLine("        </values>")
        sw2.WriteLine("        <logicalOperator>End</logicalOperator>")
        sw2.WriteLine("      </criteriaItem>")
        sw2.WriteLine("    </criteria>")
        sw2.WriteLine("  </lookup>")
        sw2.WriteLine("</lookups>")
        ' Closing the writer flushes the buffered text and also closes the underlying FileStream.
        sw2.Close()


    End Sub


#Region "UserControl Layout / Settings Layout"


    ''' <summary>
    ''' Commits any pending cell edit in the grid to its data source whenever a command on this bar
    ''' is clicked.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        usrGridExOpps.GridEX_Opps.UpdateData()

    End Sub


#End Region

#Region "Filter Events : Filter Code"

    Private Sub mnuFilter_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        UpdateFilterRowUI()
    End Sub


    ''' <summary>
    ''' The panel layout is saved on every dock-state change, so the file always holds the most
    ''' recent arrangement, even if the application exits abnormally later.
    ''' </summary>
    Private Sub UiPanelManager1_PanelDockStateChanged(sender As System.Object, e As Janus.Windows.UI.Dock.PanelActionEventArgs) Handles UiPanelManager1.PanelDockStateChanged
        PanelSaveLayouts(PreferencesOLP.xmlFileNamePanelLayout, UiPanelManager1)
    End Sub


    ''' <summary>
    ''' Opens the filter manager modally, then persists both the grid layout, which carries the
    ''' stored filters, and the panel layout, so that edits made in the dialog survive a restart.
    ''' mnuFilterManage_Click below does exactly the same.
    ''' </summary>
    Private Sub mnuFilterOpportunity_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim thfilterManage As frmFilterManage = New frmFilterManage(usrGridExOpps.GridEX_Opps)
        thfilterManage.ShowDialog()
        GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(EntityViewMode.ToString), usrGridExOpps.GridEX_Opps)
        PanelSaveLayouts(PreferencesOLP.xmlFileNamePanelLayout, UiPanelManager1)

    End Sub


    Private Sub mnuFilter1_Popup(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuFilter.Popup

    End Sub


    Private Sub mnuFilterManage_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        Dim thfilterManage As frmFilterManage = New frmFilterManage(usrGridExOpps.GridEX_Opps)
        thfilterManage.ShowDialog()
        GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(EntityViewMode.ToString), usrGridExOpps.GridEX_Opps)
        PanelSaveLayouts(PreferencesOLP.xmlFileNamePanelLayout, UiPanelManager1)

    End Sub

    ''' <summary>
    ''' Saves the grid's active filter as a named stored filter. The method returns without
    ''' prompting when no filter is applied, and does nothing if the name dialog is not closed with
    ''' OK.
    ''' </summary>
    Private Sub mnuFilterSave_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If usrGridExOpps.GridEX_Opps.RootTable.FilterCondition Is Nothing Then Exit Sub
            Dim frm As New frmDataEntryTextBox
            frm.label1.Text = "Enter Name"
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim flt As New Janus.Windows.GridEX.GridEXStoredFilter
                ' Description holds the filter's text form for display, Tag holds the name the
                ' user typed, and Key is a new GUID, so two filters with the same name can coexist
                ' without colliding.
                flt.Description = usrGridExOpps.GridEX_Opps.RootTable.FilterCondition.FilterCondition.ToString
                flt.Tag = frm.TextBox1.Text.ToString
                flt.Key = Guid.NewGuid.ToString
                ' A clone is stored instead of the live condition object, so later changes to the
                ' active filter leave the saved one as it was.
                flt.FilterCondition = usrGridExOpps.GridEX_Opps.RootTable.FilterCondition.FilterCondition.Clone
                usrGridExOpps.GridEX_Opps.RootTable.StoredFilters.Add(flt)
                ' The stored filter lives only in the grid until the layout is written, so this
                ' save is what makes it persist, in the layout file for the current view mode.
                GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(EntityViewMode.ToString), usrGridExOpps.GridEX_Opps)
            End If

        Catch ex As exception
            LogError.Write(ex, "mnuFilterSave_Click")
        End Try
    End Sub


    Private Sub mnuFilterclear_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
    End Sub


    Private Sub mnuFilterPanel_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        UpdateQueryPanelUI()
    End Sub
    Private Sub mnuFilterRow_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        UpdateFilterRowUI()
    End Sub


#End Region

#Region "Menu Events"

    ''' <summary>
    ''' Takes a snapshot of the toolbar layout when the customize dialog appears.
    ''' </summary>
    Private Sub uiCommandManager1_CustomizeDialogShown(sender As Object, e As Janus.Windows.UI.CommandBars.DialogEventArgs) Handles UiCommandManager1.CustomizeDialogShown


        Try
            ToolbarFunctions.ToolbarSaveLayout(PreferencesOLP.xmlFileNameToolbarLayout, UiCommandManager1)

        Catch ex As Exception
            LogError.Write(ex, "uiCommandManager1_CustomizeDialogShown")
        End Try


    End Sub

    ''' <summary>
    ''' Delegates to the shared print-preview routine and passes the original sender and event
    ''' arguments through. A failure is logged, not shown.
    ''' </summary>
    Private Sub mnuPrint_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            GridExPrintPreview(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "UsrViewOpportunityList:mnuPrint_Click")
        End Try
    End Sub

    Private Sub mnuRefreshTasks_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Me.RefreshOpportunityListPlus()
    End Sub

    ''' <summary>
    ''' After a layout is chosen, both expand and collapse are re-enabled, because the new layout
    ''' may have its own grouping.
    ''' </summary>
    Private Sub mnuSelectLayout_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        OpenSelectLayouts(False)

        mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
        mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True

    End Sub


    Private Sub mnuFilterOff_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            usrGridExOpps.GridEX_Opps.RemoveFilters()
        Catch ex As Exception
            LogError.Write(ex, "UsrViewOpportunityList:mnuFilterOff_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the lookup-rules view with an empty name and two zero arguments.
    ''' </summary>
    Private Sub mnuTaskRules_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ShowLookupRules("", 0, 0)
    End Sub

    Private Sub mnuSort_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        GridExShowSort()
    End Sub

    Private Sub mnuGroupBy_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        GridExShowGroupBy()
    End Sub

    ''' <summary>
    ''' Round-trips the appearance settings through the dialog. Stored preferences and the grid's
    ''' current group-by and total-row state go in, the dialog is shown modally, and every value
    ''' comes back out. The dialog result is not checked, so the values are written back whichever
    ''' way the dialog closes.
    ''' </summary>
    Private Sub mnuAppearance_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try

            Dim frm As New Gallanex.Common.GridEx.frmAppearance

            frm.Grid = usrGridExOpps.GridEX_Opps
            frm.AutoRefresh = PreferencesOLP.GetValue("OpportunityList.AutoRefresh")
            frm.AutoRefreshMinutes = PreferencesOLP.GetValue("OpportunityList.AutoRefreshMinutes")
            frm.FilterModeStyle = PreferencesOLP.GetValue("FilterModeStyle")
            frm.EditHyperLinksON = PreferencesOLP.GetValue("EditHyperLinksON")

            ' Both flags travel as uppercase text. The group-by box is a Boolean, so it becomes
            ' TRUE or FALSE, while TotalRow is an InheritableBoolean, whose text can also read
            ' DEFAULT.
            frm.ShowGroupByheader = usrGridExOpps.GridEX_Opps.GroupByBoxVisible.ToString.ToUpper
            frm.ShowTotalRow = usrGridExOpps.GridEX_Opps.TotalRow.ToString.ToUpper
            frm.ShowDialog()

            ' Any returned text other than exactly TRUE maps to False. For example, a total row
            ' that went in as DEFAULT and came back unchanged ends as False.
            usrGridExOpps.GridEX_Opps.GroupByBoxVisible = IIf(frm.ShowGroupByheader = "TRUE", True, False)
            If frm.ShowTotalRow = "TRUE" Then
                usrGridExOpps.GridEX_Opps.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                usrGridExOpps.GridEX_Opps.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            End If

            PreferencesOLP.SetValue("OpportunityList.AutoRefresh", frm.AutoRefresh)
            PreferencesOLP.SetValue("OpportunityList.AutoRefreshMinutes", frm.AutoRefreshMinutes)
            PreferencesOLP.SetValue("FilterModeStyle", frm.FilterModeStyle)
            PreferencesOLP.SetValue("EditHyperLinksON", frm.EditHyperLinksON)




        Catch ex As Exception
            LogError.Write(ex, "UsrGridEx:mnuActions_Appearances_click")
        End Try


    End Sub

    Private Sub mnuHeader_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            usrGridExOpps.GridEX_Opps.GroupByBoxVisible = Not usrGridExOpps.GridEX_Opps.GroupByBoxVisible
        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:mnuHeader_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Expanding in table view is a two-step sequence tracked by ExpandMode. At 0 the groups are
    ''' expanded and the counter moves to 1. At 1 the records are expanded and it moves to 2, which
    ''' disables Expand. At 2 nothing further happens. Card view expands cards and leaves ExpandMode
    ''' untouched. Errors are swallowed silently.
    ''' </summary>
    Private Sub mnuExpand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If usrGridExOpps.GridEX_Opps.View = Janus.Windows.GridEX.View.TableView Then

                mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True

                Select Case ExpandMode
                    Case 0
                        usrGridExOpps.GridEX_Opps.ExpandGroups()
                        ExpandMode = ExpandMode + 1

                    Case 1
                        usrGridExOpps.GridEX_Opps.ExpandRecords()
                        ExpandMode = ExpandMode + 1
                End Select
                If ExpandMode = 2 Then mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else

                usrGridExOpps.GridEX_Opps.ExpandCards()
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Reverses mnuExpand_Click one step at a time. At 2 or more the records are collapsed and the
    ''' counter drops to 1. At 1 the groups are collapsed and it drops to 0. At 0 nothing happens.
    ''' Collapse is disabled once the counter reaches 0, so a full reset takes two clicks from the
    ''' fully expanded state.
    ''' </summary>
    Private Sub mnuCollapse_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If usrGridExOpps.GridEX_Opps.View = Janus.Windows.GridEX.View.TableView Then

                mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True

                Select Case ExpandMode
                    Case 0
                    Case 1
                        usrGridExOpps.GridEX_Opps.CollapseGroups()
                        ExpandMode = ExpandMode - 1
                    Case Else
                        usrGridExOpps.GridEX_Opps.CollapseRecords()
                        ExpandMode = ExpandMode - 1

                End Select
                If ExpandMode = 0 Then mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else

                usrGridExOpps.GridEX_Opps.CollapseCards()
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Restores the factory panel arrangement only when its file exists; otherwise the click does
    ''' nothing and shows no message. Errors are swallowed.
    ''' </summary>
    Private Sub mnuResetPanels_click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If IO.File.Exists(PreferencesOLP.xmlFileNamePanelLayoutFactory) Then
                PanelLoadLayouts(PreferencesOLP.xmlFileNamePanelLayoutFactory, UiPanelManager1)
                System.Windows.Forms.MessageBox.Show("The panels at the bottom of the list have been reset to the default positions.", "Impact - Opportunity Plus", System.Windows.Forms.MessageBoxButtons.OK)
            End If
        Catch

        End Try
    End Sub


    ''' <summary>
    ''' Reassigns the grid's opportunities through the shared helper, then reloads the list so the
    ''' new owners appear.
    ''' </summary>
    Private Sub mnuReAssignUsers_click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Gallanex.Common.Classes.Opportunities.ReassignOpportunity(HostFramework, usrGridExOpps.GridEX_Opps)
            Me.RefreshOpportunityListPlus()

        Catch ex As Exception
            LogError.Write(ex, "mnuReAssignUser_Click")
        End Try

    End Sub

    Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        OpenHelp()

    End Sub

    Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        OpenAbout()

    End Sub

    ''' <summary>
    ''' Menu enablement is recalculated each time the opportunity menu opens, so it reflects the
    ''' selection at that moment.
    ''' </summary>
    Private Sub mnuOpportunity_Popup(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        SetMenuConditions()
    End Sub
#End Region

#Region "Delete Function"
    ''' <summary>
    ''' Grid and control event handlers are detached while rows are deleted, so selection and row
    ''' events do not fire on a half-deleted list. The Finally block reattaches them whether the
    ''' deletion succeeds, is declined or throws. Rows leave the grid only when DeleteOpportunities
    ''' returns True.
    ''' </summary>
    Friend Sub mnuOpportunityDelete_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        Try
            usrGridExOpps.GridEXRemoveHandlers()
            RemoveHandlers()
            If DeleteOpportunities(usrGridExOpps.GridEX_Opps) Then
                usrGridExOpps.GridEX_Opps.Delete()
            End If


        Catch ex As exception
            LogError.Write(ex, "mnuOpportunityDelete_Click")
        Finally
            usrGridExOpps.GridEXAddHandlers()
            Addhandlers()
        End Try
    End Sub
#End Region


#Region "Reschedule Opportunity"
    ''' <summary>
    ''' Changes the estimated close date through the shared helper, then refreshes the list to show
    ''' the new dates.
    ''' </summary>
    Private Sub mnuOpportunityEditEstCloseDate_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Gallanex.Common.Classes.Opportunities.RescheduleOpportunity(HostFramework, usrGridExOpps.GridEX_Opps)
            Me.RefreshOpportunityListPlus()


        Catch ex As Exception
            LogError.Write(ex, "mnuOpportunityEditEstCloseDate_Click")
        End Try
    End Sub
#End Region

#Region "Menu Conditions"

    ''' <summary>
    ''' Enables the selection-bound commands (edit, update multiples, delete, documents, go to
    ''' contact, and both lookup commands) only when at least one row is selected. It also sets the
    ''' view, toolbar and filter-panel captions to name the action a click would take, not the
    ''' current state.
    ''' </summary>
    Sub SetMenuConditions()
        Try
            Dim strSelection = OpportunityListSelection(False)

            Dim SelectCount = usrGridExOpps.GridEX_Opps.SelectedItems.Count
            If SelectCount = 0 Then
                mnuEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuUpdateMultiples.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuDocuments.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuGotoContact.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuCreateLookup.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuCreateLookupReveresed.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                mnuEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuUpdateMultiples.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuDocuments.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuGotoContact.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuCreateLookup.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuCreateLookupReveresed.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If
            If usrGridExOpps.GridEX_Opps.View = Janus.Windows.GridEX.View.CardView Then
                mnuACT_viewCardStyle.Text = "Table Style"
            Else
                mnuACT_viewCardStyle.Text = "Card Style"
            End If

            ' The toolbar may not exist yet, so its caption is updated only when it does.
            If Not uiOpportunityListToolbar Is Nothing Then
                If uiOpportunityListToolbar.Visible Then
                    mnuACT_viewToolbar.Text = "Hide Toolbar"
                Else
                    mnuACT_viewToolbar.Text = "Show Toolbar"
                End If
            End If

            ' When the filter panel group auto-hides, it is treated as hidden, so the caption
            ' offers to show it.
            If UiPanelGroup2.AutoHide Then
                mnuACT_viewFilterPanel.Text = "Show Filter Panels"
            Else
                mnuACT_viewFilterPanel.Text = "Hide Filter Panels"
            End If

        Catch ex As Exception
            LogError.Write(ex, MyBase.GetType.ToString & ":Form_Activated")
        End Try
    End Sub

#End Region

#Region "View Menu"
    ''' <summary>
    ''' Toggles between card view and table view, then refreshes the captions so the menu offers the
    ''' opposite style.
    ''' </summary>
    Private Sub mnuACT_viewCardStyle_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        If usrGridExOpps.GridEX_Opps.View = Janus.Windows.GridEX.View.CardView Then
            usrGridExOpps.GridEX_Opps.View = Janus.Windows.GridEX.View.TableView
        Else
            usrGridExOpps.GridEX_Opps.View = Janus.Windows.GridEX.View.CardView
        End If
        SetMenuConditions()

    End Sub

    ''' <summary>
    ''' Toggles toolbar visibility and stores the result as HideToolbar, where TRUE means hidden.
    ''' </summary>
    Private Sub mnuACT_viewToolbar_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If uiOpportunityListToolbar.Visible Then
                uiOpportunityListToolbar.Visible = False
                PreferencesOLP.SetValue("HideToolbar", "TRUE")
            Else
                uiOpportunityListToolbar.Visible = True
                PreferencesOLP.SetValue("HideToolbar", "FALSE")
            End If
        Catch ex As exception
            LogError.Write(ex, "mnuACT_viewToolbar_Click")
        End Try

    End Sub

    Private Sub mnuACT_viewFilterPanel_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        UiPanelGroup2.AutoHide = Not UiPanelGroup2.AutoHide
    End Sub

#End Region

#Region "Edit Switch Menu"
    ''' <summary>
    ''' Switches grid editing on or off according to the grid's current AllowEdit value. It swaps
    ''' the menu icon between two image indexes and stores the new state as EditSwitch.
    ''' </summary>
    Private Sub mnuACT_editMode_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        If usrGridExOpps.GridEX_Opps.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False Then
            Gridex_AllowEdit("TRUE")
            mnuACT_editMode.ImageIndex = 83
            PreferencesOLP.SetValue("EditSwitch", "TRUE")
        Else
            Gridex_AllowEdit("FALSE")
            mnuACT_editMode.ImageIndex = 84
            PreferencesOLP.SetValue("EditSwitch", "FALSE")
        End If

    End Sub
#End Region
#Region "Tag Mode"
    ''' <summary>
    ''' The stored TagModeSwitch preference, not the panel, decides the direction. Exactly FALSE
    ''' turns tag mode on: deleting is blocked and the tag panel is shown. Any other stored value
    ''' turns it off and writes FALSE. In both cases the grid is left in multiple selection so rows
    ''' can be tagged.
    ''' </summary>
    Private Sub mnuACT_TagMode_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        If PreferencesOLP.GetValue("TagModeSwitch") = "FALSE" Then
            usrGridExOpps.GridEX_Opps.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            PanelTagMode.Visible = True
            mnuACT_TagMode.ImageIndex = 85
            mnuACT_TagMode.ToolTipText = "Turn Tag Mode OFF"
            PreferencesOLP.SetValue("TagModeSwitch", "TRUE")
        Else
            usrGridExOpps.GridEX_Opps.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            PanelTagMode.Visible = False
            mnuACT_TagMode.ImageIndex = 86
            mnuACT_TagMode.ToolTipText = "Turn Tag Mode ON"
            PreferencesOLP.SetValue("TagModeSwitch", "FALSE")
        End If
        usrGridExOpps.GridEX_Opps.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection


    End Sub
#End Region
#Region "Schedule Menu"
    ''' <summary>
    ''' Each schedule handler resolves a standard activity type from the host framework and opens a
    ''' new activity in Add mode. It passes edit style 0 and the control's extended and relation
    ''' entity managers.
    ''' </summary>
    Public Sub mnuACT_Schedule_Call_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        Dim act As ActivityType
        act = HostFramework.Activities.GetActivityType(ActivityStandardType.Call)

        Dim Style As Gallanex.Common.Classes.Activities.EditStyle = 0

        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, [GallanexEnumorators].EntityDataMode.Add, act, Style, EntityManagerExtended, EntityManagerRelation)

    End Sub

    Public Sub mnuACT_Schedule_Meeting_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim act As ActivityType
        act = HostFramework.Activities.GetActivityType(ActivityStandardType.Meeting)
        Dim Style As Gallanex.Common.Classes.Activities.EditStyle = 0

        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, [GallanexEnumorators].EntityDataMode.Add, act, Style, EntityManagerExtended, EntityManagerRelation)
    End Sub

    Public Sub mnuACT_Schedule_todo_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim act As ActivityType
        act = HostFramework.Activities.GetActivityType(ActivityStandardType.Todo)
        Dim Style As Gallanex.Common.Classes.Activities.EditStyle = 0

        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, [GallanexEnumorators].EntityDataMode.Add, act, Style, EntityManagerExtended, EntityManagerRelation)
    End Sub

    ''' <summary>
    ''' Resolves the same Call activity type as mnuACT_Schedule_Call_Click, so both commands open
    ''' the same kind of activity.
    ''' </summary>
    Public Sub mnuACT_Schedule_other_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim act As ActivityType
        act = HostFramework.Activities.GetActivityType(ActivityStandardType.Call)
        Dim Style As Gallanex.Common.Classes.Activities.EditStyle = 0

        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, [GallanexEnumorators].EntityDataMode.Add, act, Style, EntityManagerExtended, EntityManagerRelation)
    End Sub

#End Region

#Region "Goto Contact"
    ''' <summary>
    ''' Opens the contact of the grid's current row, identified by the OpportunityID column of its
    ''' underlying data row. Any failure is logged rather than raised.
    ''' </summary>
    Private Sub GotoContact()
        Try
            Classes.Opportunities.GotoOpportunityContact(HostApplication, HostFramework, usrGridExOpps.GridEX_Opps.GetRow(usrGridExOpps.GridEX_Opps.Row).DataRow.item("OpportunityID"))
        Catch ex As Exception
            LogError.Write(ex, "GotoContact")
        End Try
    End Sub
#End Region

#Region "Lookup"

    ''' <summary>
    ''' Builds a lookup from the grid. With exactly one row selected it goes straight to the helper
    ''' with True as the fifth argument. Otherwise the user chooses: Yes passes False, so only the
    ''' selected rows are looked up, and No passes True, so all rows are. For example, with 3 rows
    ''' selected, Yes looks up those 3. With none selected the prompt still appears and offers 0
    ''' rows.
    ''' </summary>
    Private Sub CreateLookup()
        If usrGridExOpps.GridEX_Opps.SelectedItems.Count = 1 Then
            Gallanex.Common.Classes.Opportunities.CreateLookupGridEx(HostApplication, HostFramework, True, usrGridExOpps.GridEX_Opps, True, False)
        Else

            If MessageBox.Show("Create a lookup from the " & usrGridExOpps.GridEX_Opps.SelectedItems.Count.ToString & " selected rows?" & vbCr & vbCr & "Click 'YES' to lookup " & usrGridExOpps.GridEX_Opps.SelectedItems.Count.ToString & " selected rows only." & vbCr & "Click 'NO' to lookup ALL rows.", "Lookup", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                Gallanex.Common.Classes.Opportunities.CreateLookupGridEx(HostApplication, HostFramework, True, usrGridExOpps.GridEX_Opps, False, False)
            Else
                Gallanex.Common.Classes.Opportunities.CreateLookupGridEx(HostApplication, HostFramework, True, usrGridExOpps.GridEX_Opps, True, False)
            End If

        End If

    End Sub

#End Region

End Class
