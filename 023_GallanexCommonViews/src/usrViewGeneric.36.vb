' Part of a user control that lists entity records in a grid. RefreshVirtualEntityListV7 fills
' VirtualEntityList with one position for each record in the list that matches HostTableName.
' RefreshDataBindings binds the grid either to that position list (virtual mode) or to the
' "EntityItems" table of oDSEntitySubItems, keeping the current row, first visible row and
' multi-selection, and then runs the selection handler. Because the binding reads
' VirtualEntityList as it stands, the list should be rebuilt before rebinding so its length
' matches the current record counts. The rest starts the first load when the control gets a
' parent, and applies preference-driven theme colours to the grid, panels, filters and buttons.
Imports Act.Framework
Imports Act.Framework.Config
Imports Act.Framework.Collections
Imports Act.Common
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Documents
Imports Act.Framework.Emails
Imports Act.Framework.Events
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Framework.WordDocuments
Imports Act.Framework.Attachments
Imports Act.Framework.ComponentModel
Imports Act.Framework.Exporting
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls

Imports System
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Drawing.Color
Imports System.Drawing
Imports System.Security.Principal
Imports System.Windows.Forms
Imports System.Windows.Forms.Cursor
Imports System.Math
Imports DevComponents.DotNetBar

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.WebService
Imports DevExpress.XtraBars

Imports System.Diagnostics.Debug
Imports System.Linq
Imports Gallanex.Common.Interfaces
Imports Gallanex.Common.Design
'-----------------------------------------------------------------------------------------------------------------------
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Replaces VirtualEntityList with the 1-based positions 1..N, where N is the count of the
    ''' source list for HostTableName. For example, a current contact list of three contacts gives
    ''' {1, 2, 3}. The values are positions, not record ids, so only the length carries information.
    ''' </summary>
    Private Sub RefreshVirtualEntityListV7()

        ' Errors are logged. The list then keeps whatever positions were added before the
        ' failure, or stays empty.
        Try
            'Reset the Entity list
            VirtualEntityList = New List(Of Integer)

            ' Each table reads its count from a different source. A source that is Nothing, or a
            ' case that adds nothing, leaves the new list empty.
            Select Case HostTableName

                Case ACTData.ACTTableName.ACTIVITIES
                    ' The activity list is checked for Nothing, so an unloaded activity list gives
                    ' an empty list rather than a logged error.
                    If Me.CurrentActivityList IsNot Nothing Then
                        For i As Integer = 1 To Me.CurrentActivityList.Count
                            VirtualEntityList.Add(i)
                        Next
                    End If
                Case ACTData.ACTTableName.CONTACTS
                    ' The contact, company and group lists are not checked for Nothing. A missing
                    ' list throws, the error is logged, and VirtualEntityList stays empty.
                    For i As Integer = 1 To Me.HostApplication.ApplicationState.CurrentContactList.Count
                        VirtualEntityList.Add(i)
                    Next
                Case ACTData.ACTTableName.COMPANIES
                    For i As Integer = 1 To Me.HostApplication.ApplicationState.CurrentCompanyList.Count
                        VirtualEntityList.Add(i)
                    Next
                Case ACTData.ACTTableName.GROUPS
                    For i As Integer = 1 To Me.HostApplication.ApplicationState.CurrentGroupList.Count
                        VirtualEntityList.Add(i)
                    Next
                Case ACTData.ACTTableName.OPPORTUNITIES

                    ' Only these two view modes count the opportunities of the current contact.
                    ' Every other view mode uses the application-wide opportunity list in the Else
                    ' branch.
                    If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.ContactOpportunity Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.OpportunityByWeek Then


                        ' Within those two view modes, only the ContactOpportunities tab adds
                        ' positions. Any other tab mode leaves the list empty.
                        Select Case EntityTabMode
                            Case GallanexEnumorators.EntityTabMode.ContactOpportunities
                                ' GetOpportunities is called with no filter or sort only to get a
                                ' count. It needs a current contact; without one the call throws
                                ' and the error is logged.
                                For i As Integer = 1 To HostApplication.ApplicationState.CurrentContact.GetOpportunities(Nothing, Nothing).Count
                                    VirtualEntityList.Add(i)
                                Next
                                Exit Select
                        End Select

                    Else
                        'Default behavior

                        If Me.HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing AndAlso Me.HostApplication.ApplicationState.CurrentOpportunities.Count = 0 Then
                            ' Runs only when the shared opportunity list exists but is empty. It
                            ' sorts that list by opportunity name, ascending, and then calls
                            ' LookupAllOpportunities.
                            Dim s(0) As Act.Shared.Collections.SortCriteria
                            Dim c As Act.Shared.Collections.SortCriteria = Nothing
                            ' The sort criterion is built only when the name field descriptor has
                            ' been set. Otherwise the one-element array passed to Sort holds
                            ' Nothing.
                            If vOpportunityNameFieldDescriptor IsNot Nothing Then
                                c = New Act.Shared.Collections.SortCriteria(vOpportunityNameFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)
                            End If

                            s(0) = c
                            Me.HostApplication.ApplicationState.CurrentOpportunities.Sort(s)
                            Me.HostApplication.UILookupManager.LookupAllOpportunities()
                        End If
                        ' If no opportunity list exists at all, all opportunities are loaded from
                        ' the framework with no filter and stored in the application state, so the
                        ' count loop below has a list to read.
                        If Me.HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                            Me.HostApplication.ApplicationState.CurrentOpportunities = Me.HostFramework.Opportunities.GetOpportunities(Nothing)
                        End If

                        For i As Integer = 1 To Me.HostApplication.ApplicationState.CurrentOpportunities.Count
                            VirtualEntityList.Add(i)
                        Next

                    End If

                ' Notes and documents add nothing here, so their VirtualEntityList stays empty
                ' after this method.
                Case ACTData.ACTTableName.NOTES
                    'Handled in eti virtual calander
                Case ACTData.ACTTableName.DOCUMENTS
                    'Handled in eti virtual calander
                Case Else
                    ' Any other table falls back to EntityList. If EntityList is Nothing, the list
                    ' is left empty.
                    If EntityList IsNot Nothing Then
                        For i As Integer = 1 To EntityList.Count
                            VirtualEntityList.Add(i)
                        Next
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "RefreshVirtualEntityListV7")
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds the grid in one of three ways: virtual AllItems, virtual documents on the
    ''' ContactOpportunities tab, or bound to the dataset table. The row, first visible row and
    ''' selected positions are read before rebinding so they can be put back afterwards.
    ''' </summary>
    Private Sub RefreshDataBindings(ByVal CheckVisibleColumns As Boolean)
        Try

            ' Captured before any binding change, because rebinding resets the grid's row and
            ' scroll position.
            Dim CurrentRownumber As Integer = Me.usrGridExGeneric.GridEX.Row
            Dim CurrentFirstRow As Integer = Me.usrGridExGeneric.GridEX.FirstRow
            Dim arrSeleted As New ArrayList
            ' The selection is read in its own Try. A failure here keeps whatever positions were
            ' collected and lets the rebind go on.
            Try
                For Each gs As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                    arrSeleted.Add(gs.Position)
                Next
            Catch ex As Exception

            End Try

            ' For companies, the child tree is set for the virtual mode before the display name is
            ' updated.
            If HostTableName = ACTData.ACTTableName.COMPANIES Then
                CompanyShowChildTree(VirtualMode)
            End If

            Me.usrGridExGeneric.SetEntityDisplayName(VirtualMode)

            If EntityTabMode = GallanexEnumorators.EntityTabMode.AllItems And VirtualMode = True Then

                ' Virtual AllItems mode binds the bare position list. Sorting is switched off and
                ' the sort keys are cleared, because the bound integers hold no column data to
                ' sort by. Each column is set to take its value through its descriptor rather than
                ' from a data member.
                Me.usrGridExGeneric.GridEX.ContinuousScroll = False
                Me.usrGridExGeneric.GridEX.BoundMode = BoundMode.Bound
                Me.usrGridExGeneric.GridEX.AutomaticSort = False
                Me.usrGridExGeneric.GridEX.RootTable.DataMember = Nothing
                Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()

                For Each gC As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    gC.BoundMode = ColumnBoundMode.UseDescriptor
                Next

                Me.usrGridExGeneric.GridEX.SetDataBinding(VirtualEntityList, "")

            ElseIf EntityTabMode = GallanexEnumorators.EntityTabMode.ContactOpportunities And HostTableName = ACTData.ACTTableName.DOCUMENTS And VirtualMode = True Then

                ' Same virtual setup as the AllItems branch, used for documents shown on the
                ' ContactOpportunities tab.
                Me.usrGridExGeneric.GridEX.ContinuousScroll = False
                Me.usrGridExGeneric.GridEX.BoundMode = BoundMode.Bound
                Me.usrGridExGeneric.GridEX.AutomaticSort = False
                Me.usrGridExGeneric.GridEX.RootTable.DataMember = Nothing
                Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
                For Each gC As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    gC.BoundMode = ColumnBoundMode.UseDescriptor
                Next

                Me.usrGridExGeneric.GridEX.SetDataBinding(VirtualEntityList, "")
            Else

                ' Non-virtual mode: continuous scrolling is on, and the grid is bound to the
                ' "EntityItems" table below instead of to the position list.
                Me.usrGridExGeneric.GridEX.ContinuousScroll = True
                Me.usrGridExGeneric.GridEX.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
                Me.usrGridExGeneric.GridEX.AutomaticSort = False
                Me.usrGridExGeneric.GridEX.RootTable.DataMember = Nothing

                ' Event lists always start with no sort keys.
                If HostTableName = ACTData.ACTTableName.EVENTS Then
                    Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
                Else

                    ' Activities keep their sort keys. Other tables drop all sort keys as soon as
                    ' one key's column DataMember starts with EntityName and a space, compared in
                    ' upper case. For example, EntityName "Contact" and a key on "CONTACT Name"
                    ' clear every key.
                    If HostTableName <> ACTData.ACTTableName.ACTIVITIES Then
                        For Each g As GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                            If g.Column.DataMember.ToUpper.StartsWith(EntityName.ToUpper & " ") Then
                                Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' The "History Details" column, matched in any letter case, keeps descriptor
                ' binding. Every other column is bound directly to its data member.
                For Each gC As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If gC.DataMember.ToUpper = "HISTORY DETAILS".ToUpper Then
                        gC.BoundMode = ColumnBoundMode.UseDescriptor
                    Else
                        gC.BoundMode = ColumnBoundMode.Bound
                    End If
                Next gC

                ' A dataset with no tables leaves the grid with no data source. The row restore
                ' below is then skipped.
                If oDSEntitySubItems.Tables.Count <> 0 Then
                    Try

                        'Revision #19

                        If HostTableName = ACTData.ACTTableName.ACTIVITIES Then
                            ' For activities with a saved sort, the sort criteria are turned into
                            ' a DataView sort expression. Without a saved sort, the table is bound
                            ' as is.
                            If CurrentActivitySort IsNot Nothing Then
                                Dim SortExpression As String = String.Empty
                                For Each tSort As Act.Shared.Collections.SortCriteria In CurrentActivitySort
                                    Dim columName As String = String.Empty
                                    Dim columTable As String = String.Empty
                                    If TypeOf (tSort.Property) Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                                        ' For custom entity fields, the table name has "TBL_" and
                                        ' "dbo." removed and the field alias is used, so the
                                        ' result matches the "[TABLE column]" naming of the
                                        ' dataset columns.
                                        columTable = CType(CType(tSort.Property, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.Replace("TBL_", "").Replace("dbo.", "")
                                        columName = CType(CType(tSort.Property, Act.Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                    ElseIf TypeOf (tSort.Property) Is Act.Framework.Activities.ActivityFieldDescriptor Then
                                        columTable = "ACTIVITY"
                                        columName = CType(CType(tSort.Property, Act.Framework.Activities.ActivityFieldDescriptor), System.ComponentModel.MemberDescriptor).Name
                                        ' The activity OccurDate property maps to the dataset
                                        ' column named "date".
                                        If columName = "OccurDate" Then
                                            columName = "date"
                                        End If
                                    ElseIf TypeOf (tSort.Property) Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                        columTable = "CONTACT"
                                        columName = CType(CType(tSort.Property, Act.Framework.Contacts.ContactFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                    ElseIf TypeOf (tSort.Property) Is Act.Framework.Companies.CompanyFieldDescriptor Then
                                        columTable = "COMPANY"
                                        columName = CType(CType(tSort.Property, Act.Framework.Companies.CompanyFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                    ElseIf TypeOf (tSort.Property) Is Act.Framework.Groups.GroupFieldDescriptor Then
                                        columTable = "GROUP"
                                        columName = CType(CType(tSort.Property, Act.Framework.Groups.GroupFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                    ElseIf TypeOf (tSort.Property) Is Act.Framework.Opportunities.OpportunityFieldDescriptor Then
                                        columTable = "OPPORTUNITY"
                                        columName = CType(CType(tSort.Property, Act.Framework.Opportunities.OpportunityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                                    ElseIf TypeOf (tSort.Property) Is Act.Framework.Notes.NoteFieldDescriptor Then
                                        columTable = "NOTE"
                                        ' Note and history fields use the display name rather than
                                        ' an alias.
                                        columName = CType(CType(tSort.Property, Act.Framework.Notes.NoteFieldDescriptor), Act.Framework.ComponentModel.BaseFieldDescriptor).DisplayName
                                    ElseIf TypeOf (tSort.Property) Is Act.Framework.Histories.HistoryFieldDescriptor Then
                                        columTable = "HISTORY"
                                        columName = CType(CType(tSort.Property, Act.Framework.Histories.HistoryFieldDescriptor), Act.Framework.ComponentModel.BaseFieldDescriptor).DisplayName
                                    End If
                                    ' Appends " [TABLE column] ASC " or " DESC ", separated by ",
                                    ' ". For example, OccurDate ascending then contact alias
                                    ' "Company" descending gives " [ACTIVITY date] ASC ,  [CONTACT
                                    ' Company] DESC ". A criterion of an unlisted type adds "[ ]"
                                    ' with empty names.
                                    SortExpression = SortExpression + IIf(SortExpression = "", "", ", ") + " [" + columTable + " " + columName + "]" + IIf(tSort.Order = System.ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                Next

                                ' The CUST_TOOLKITEXTENDED table prefix is rewritten to
                                ' TOOLKITEXTENDED to match the dataset column names. ToTable then
                                ' copies the rows in sorted order into a new table, and the grid
                                ' gets that copy.
                                oDSEntitySubItems.Tables("EntityItems").DefaultView.Sort = SortExpression.Replace("CUST_TOOLKITEXTENDED", "TOOLKITEXTENDED")
                                Me.usrGridExGeneric.GridEX.DataSource = oDSEntitySubItems.Tables("EntityItems").DefaultView.ToTable()
                            Else
                                Me.usrGridExGeneric.GridEX.DataSource = oDSEntitySubItems.Tables("EntityItems")
                            End If
                        Else
                            Me.usrGridExGeneric.GridEX.DataSource = oDSEntitySubItems.Tables("EntityItems")
                        End If
                    Catch ex As Exception
                        ' Setting DataView.Sort throws when a name in the expression is not a
                        ' column of the table. In that case, or on any other error in this block,
                        ' the unsorted table is bound instead.
                        Me.usrGridExGeneric.GridEX.DataSource = oDSEntitySubItems.Tables("EntityItems")
                    End Try
                    ' The old position is put back only if that row index still exists. For
                    ' example, old row 5 with 10 new rows returns to row 5; with 3 new rows it
                    ' goes to row 0. A row of -1 means nothing was current.
                    If Me.usrGridExGeneric.GridEX.RowCount > CurrentRownumber And CurrentRownumber > -1 And Me.usrGridExGeneric.GridEX.RowCount > 0 Then
                        Me.usrGridExGeneric.GridEX.FirstRow = CurrentFirstRow
                        Me.usrGridExGeneric.GridEX.Row = CurrentRownumber
                    Else
                        If Me.usrGridExGeneric.GridEX.RowCount <> 0 Then
                            Me.usrGridExGeneric.GridEX.FirstRow = 0
                            Me.usrGridExGeneric.GridEX.Row = 0
                            Me.usrGridExGeneric.GridEX.EnsureVisible(0)
                        End If
                    End If
                Else
                    Me.usrGridExGeneric.GridEX.DataSource = Nothing
                End If

            End If
            Try
                ' Selection is re-applied only when more than one item was selected, since a
                ' single selection is covered by the row restore. Positions beyond the new row
                ' count fail silently inside the Try.
                If arrSeleted.Count > 1 Then
                    For Each s As Integer In arrSeleted

                        Me.usrGridExGeneric.GridEX.SelectedItems.Add(s)

                    Next
                End If
            Catch ex As Exception

            End Try


            ' Unless the grid row is -2, the selection-changed handler is called directly with
            ' Nothing for both sender and args, so that handler must accept Nothing arguments.
            If Not Me.usrGridExGeneric.GridEX.Row = -2 Then
                Call GridEX1_SelectionChanged(Nothing, Nothing)
            End If


        Catch ex As Exception
            ' Errors here are logged under the tag "RefreshSubEntityDataBindings", so that is the
            ' name to search for in the log.
            LogError.Write(ex, "RefreshSubEntityDataBindings")
        End Try
    End Sub

    'Starting procedure
    Private Sub MyBase_ParentChanged() Handles Me.ParentChanged
        ' Options are refreshed once the control has a parent and sits on a form. If that form's
        ' parent form is named "DesignerShell" the refresh is skipped; a form with no parent form
        ' always refreshes.
        Try
            If Not Parent Is Nothing Then

                If Not FindForm() Is Nothing Then
                    If Not FindForm.ParentForm Is Nothing Then
                        If FindForm.ParentForm.Name <> "DesignerShell" Then
                            RefreshOptionsUI(True)
                        End If
                    Else
                        RefreshOptionsUI(True)
                    End If
                Else

                    'This is user control testing replicating page results

                End If
            End If
        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so a failed options refresh does not stop
            ' the control from being parented.
            LogError.Write(ex, "MyBase_ParentChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Backdates LastRefreshTime by three seconds and then calls RefreshList. RefreshFirstTime uses
    ''' the same two steps.
    ''' </summary>
    Public Sub RefreshSplitScreenMode()
        SetLastRefreshTime(Now.AddSeconds(-3))
        RefreshList()


    End Sub

    ''' <summary>
    ''' Refreshes the options first, then decides whether to load data. The ShowFor and
    ''' FindContactsForEmail tab modes return without loading. Contacts load through
    ''' RefreshContactList, and other tables load only when the parent is one of two known container
    ''' types.
    ''' </summary>
    Public Sub RefreshFirstTime()
        Try

            'Size is set by the windows contsination to the max possible area to be used.
            RefreshOptionsUI()

            'Check the state of the filter show for and set it to change preference state
            If EntityTabMode = GallanexEnumorators.EntityTabMode.ShowFor Then
                ' The preference key is EntityName, tab mode and ".Filter.showfor" joined by dots.
                ' For example, "Contact.ShowFor.Filter.showfor"; an empty value falls back to
                ' "Contact".
                Dim vsTab As String = PreferencesEntity.GetValue(EntityName & "." & EntityTabMode.ToString & ".Filter.showfor")
                If vsTab <> String.Empty Then
                    Me.bbShowFor.EditValue = vsTab
                Else
                    Me.bbShowFor.EditValue = "Contact"
                End If


                ' ShowFor mode sets the selector value and stops here, so no list is loaded by
                ' this method.
                Exit Sub
            End If
            'Check to see if we find the special FindEmailContacts option for Emails
            If EntityTabMode = GallanexEnumorators.EntityTabMode.FindContactsForEmail Then

                Exit Sub
            End If

            If HostTableName = ACTData.ACTTableName.CONTACTS Then
                'Load on load *********************************************************************
                Me.RefreshContactList()

            Else

                ' The parent type is tested by the text of its ToString. A parent of any other
                ' type gets no list load from this method.
                If Me.Parent IsNot Nothing Then
                    If Me.Parent.ToString.Contains("Gallanex.UI.Impact.frmViewGeneric") Then

                        SetLastRefreshTime(Now.AddSeconds(-3))
                        RefreshList()
                    End If

                    If Me.Parent.ToString.Contains("Gallanex.UI.Impact.frmContainer") Then

                        SetLastRefreshTime(Now.AddSeconds(-3))
                        RefreshList()
                    End If
                End If


            End If


            '*************************************************************************** end of load

        Catch ex As Exception
            ' Errors are logged under the tag "usrViewGeneric_Load".
            LogError.Write(ex, "usrViewGeneric_Load")
        End Try
        '-----------------------------------------------------

        '-----------------------------------------------------

    End Sub

    ''' <summary>
    ''' Stores the given time in LastRefreshTime. Any exception is swallowed, so callers never see a
    ''' failure.
    ''' </summary>
    Public Sub SetLastRefreshTime(ByVal dt As DateTime)
        Try
            LastRefreshTime = dt

        Catch ex As Exception

        End Try
    End Sub
    '-----------------------------------------------------
    Private Sub SetTheme()
        ' Every error in the theme block is swallowed. A failure part-way leaves the controls
        ' after that point with their previous colours.
        Try
            'ThemeStatus = True * This comes from the options view to set it to false and disable the theme
            ThemeStatus = IIf(Preferences.GetValue("Theme.ThemeStatus").ToString() = "TRUE", True, False)


            ' The theme is on only when the "Theme.ThemeStatus" preference text is exactly "TRUE"
            ' (case-sensitive). Otherwise the fixed OFF colours are used.
            If ThemeStatus = True Then

                ' Colour strings from preferences are upper-cased before parsing by
                ' Colors.ColorFromString.
                ThemeBackgroundColor = Colors.ColorFromString((Preferences.GetValue("Theme.BackColor").ToString().ToUpper()))
                ThemeForeGroundColor = Colors.ColorFromString((Preferences.GetValue("Theme.ForeColor").ToString().ToUpper()))
                ThemeListForeGroundColor = Colors.ColorFromString((Preferences.GetValue("Theme.ListForeColor").ToString().ToUpper()))

            Else
                ThemeBackgroundColor = ThemeBackgroundColorOFF
                ThemeForeGroundColor = ThemeForeGroundColorOFF
                ThemeListForeGroundColor = ThemeListForeGroundColorOFF
            End If

            'Main Grid
            Me.usrGridExGeneric.GridEX.RowFormatStyle.BackColor = Colors.Lighten(ThemeBackgroundColor, 0.1)
            ' The main grid background is the theme colour lightened by 0.1, while its text uses
            ' the theme foreground colour.
            Me.usrGridExGeneric.GridEX.RowFormatStyle.ForeColor = ThemeForeGroundColor

            Me.usrGridExGeneric.GridEX.BackColor = Colors.Lighten(ThemeBackgroundColor, 0.1)
            Me.usrGridExGeneric.GridEX.ForeColor = ThemeForeGroundColor

            Me.usrGridExGeneric.GridEX.VisualStyle = Janus.Windows.GridEX.VisualStyle.VS2005
            Me.usrGridExGeneric.GridEX.ThemedAreas = Janus.Windows.GridEX.ThemedArea.None

            ' Header, caption and selector text colour follows the brightness of the theme
            ' background: white below 0.75, black from 0.75 up. For example, brightness 0.6 gives
            ' white and 0.9 gives black.
            Dim ForeColor As Color = System.Drawing.Color.White
            If ThemeBackgroundColor.GetBrightness < 0.25 Then
                ForeColor = System.Drawing.Color.White
            ElseIf ThemeBackgroundColor.GetBrightness < 0.5 Then
                ForeColor = System.Drawing.Color.White
            ElseIf ThemeBackgroundColor.GetBrightness < 0.75 Then
                ForeColor = System.Drawing.Color.White
            Else
                ForeColor = System.Drawing.Color.Black
            End If

            ' Column headers get a gradient from the theme colour darkened by 0.05 to the plain
            ' theme colour, with the brightness-based text colour.
            For Each x As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                x.HeaderStyle.ForeColor = ForeColor
                x.HeaderStyle.BackColor = Colors.Lighten(ThemeBackgroundColor, -0.05)
                x.HeaderStyle.BackColorGradient = ThemeBackgroundColor
            Next

            'UIPanelGroupRightTop
            UIPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
            UIPanelManager1.UseThemes = False
            UIPanelManager1.BackColorSplitter = Colors.Lighten(ThemeBackgroundColor, 0.05)


            ' Each bottom panel is styled inside its own Try, so one failing panel does not stop
            ' the rest from being styled.
            For Each p As Janus.Windows.UI.Dock.UIPanel In UiPanelGroupBottom.Panels
                Try

                    p.CaptionFormatStyle.ForeColor = ForeColor
                    p.CaptionFormatStyle.BackColor = Colors.Lighten(ThemeBackgroundColor, -0.05)
                    p.CaptionFormatStyle.BackColorGradient = ThemeBackgroundColor


                    p.BorderPanelColor = ThemeBackgroundColor

                Catch ex As Exception
                    Dim zzz As String = ""
                End Try
            Next

            'Misc Selectors need to be included
            cboFilterDateRange.ForeColor = ForeColor
            ' The filter selectors use the brightness-based text colour on the plain theme
            ' background, not the lightened grid colour.
            cboFilterRecordManager.ForeColor = ForeColor
            cboFilterPickLists1.ForeColor = ForeColor
            cboFilterPickLists2.ForeColor = ForeColor

            cboFilterDateRange.BackColor = ThemeBackgroundColor
            cboFilterRecordManager.BackColor = ThemeBackgroundColor
            cboFilterPickLists1.BackColor = ThemeBackgroundColor
            cboFilterPickLists2.BackColor = ThemeBackgroundColor

            '---------------------------------------

            pnlColorRulesTop.BackColor = ThemeBackgroundColor

            btnManageLookups.BackColor = ThemeBackgroundColor
            uiBtnFontLarger.BackColor = ThemeBackgroundColor
            uiBtnFontSmaller.BackColor = ThemeBackgroundColor
            uiBtnFontTaller.BackColor = ThemeBackgroundColor
            uiBtnFontShorter.BackColor = ThemeBackgroundColor
            uiBtnFont.BackColor = ThemeBackgroundColor

            btnManageLookups.ForeColor = ForeColor
            pnlColorRulesTop.ForeColor = ForeColor

            uiBtnFontLarger.ForeColor = ForeColor
            uiBtnFontSmaller.ForeColor = ForeColor
            uiBtnFontTaller.ForeColor = ForeColor
            uiBtnFontShorter.ForeColor = ForeColor
            uiBtnFont.ForeColor = ForeColor

            ' Flat style is needed for the BackColor set above to show on the lookup and font
            ' buttons.
            btnManageLookups.FlatStyle = FlatStyle.Flat
            uiBtnFontLarger.FlatStyle = FlatStyle.Flat
            uiBtnFontLarger.FlatStyle = FlatStyle.Flat
            uiBtnFontSmaller.FlatStyle = FlatStyle.Flat
            uiBtnFontTaller.FlatStyle = FlatStyle.Flat
            uiBtnFontShorter.FlatStyle = FlatStyle.Flat
            uiBtnFont.FlatStyle = FlatStyle.Flat


            'Available users for selection
            GridEX_AvailUsers.RowFormatStyle.BackColor = ThemeBackgroundColor
            ' The side grids (users, date range, custom filters, queries, colour rules) use the
            ' plain theme background with the brightness-based text colour, unlike the main grid's
            ' lightened background.
            GridEX_AvailUsers.RowFormatStyle.ForeColor = ForeColor

            GridEX_AvailUsers.BackColor = ThemeBackgroundColor
            GridEX_AvailUsers.ForeColor = ForeColor

            'Date Range
            GridEX_DateRange.BackColor = ThemeBackgroundColor
            GridEX_DateRange.ForeColor = ForeColor

            GridEX_Custom1.RowFormatStyle.BackColor = ThemeBackgroundColor
            GridEX_Custom1.RowFormatStyle.ForeColor = ForeColor

            GridEX_Custom1.BackColor = ThemeBackgroundColor
            GridEX_Custom1.ForeColor = ForeColor

            'Custom Filter 2
            GridEX_Custom2.RowFormatStyle.BackColor = ThemeBackgroundColor
            GridEX_Custom2.RowFormatStyle.ForeColor = ForeColor

            GridEX_Custom2.BackColor = ThemeBackgroundColor
            GridEX_Custom2.ForeColor = ForeColor

            'Custom Filter 3
            GridEX_Queries.RowFormatStyle.BackColor = ThemeBackgroundColor
            GridEX_Queries.RowFormatStyle.ForeColor = ForeColor

            GridEX_Queries.BackColor = ThemeBackgroundColor
            GridEX_Queries.ForeColor = ForeColor

            'Coloring Manger

            GridEX_ColorRules.RowFormatStyle.BackColor = ThemeBackgroundColor
            GridEX_ColorRules.RowFormatStyle.ForeColor = ForeColor

            GridEX_ColorRules.BackColor = ThemeBackgroundColor
            GridEX_ColorRules.ForeColor = ForeColor

            ' The toolbar and the layouts popup get the same theme background, so the control is
            ' styled as one piece.
            uiToolbarV8.BarAppearance.Normal.BackColor = ThemeBackgroundColor
            uiToolbarV8.BarAppearance.Normal.ForeColor = ForeColor

            riccPopupLayouts.Appearance.BackColor = ThemeBackgroundColor

        Catch ex As Exception

        End Try
    End Sub
End Class
'-----------------------------------------------------------------------------------------------------------------------
'Sub Namespace completion
