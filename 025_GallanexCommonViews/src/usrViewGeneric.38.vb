' Handles selection changes and double-clicks on the view's Janus grid. On a selection change it
' turns the selected row into a typed record and pushes it into the host's application state: a
' contact, company, group or opportunity, or for custom entities a splitter update and the
' EventCurrentEntityItemsChanged event. Under the ACTnext host it also tries to move the host's
' own list grid to the same record. Tag mode then merges the selection into TagModeList and writes
' that list back as the grid selection, with the selection handlers unhooked. A double-click in
' ACTnextDataGrid mode raises EventDoubleClicked with the typed record and the view's binding
' context.
Imports Gallanex.Common.Classes
Imports System.Collections.Generic
Imports Act.Shared
Imports Act.Framework

Imports Act.Framework.Inquiries
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Act.UI.Controls
Imports Gallanex.Common.Toolkit
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.Common
Imports System.Linq
Imports DevExpress

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Grid Ex..."

    ''' <summary>
    ''' Runs in a fixed order: sync the host record, then menu conditions, then tag-mode
    ''' bookkeeping, then the count label. Any exception in the host sync lands in the outer Catch,
    ''' which logs it and skips the tag-mode and label steps.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' With nothing selected the handler refreshes the menu conditions and the count label,
            ' then stops here: host state and tags stay as they were.
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                SetMenuConditions(False)
                lblSelectedText.Text = "Selected " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString
                Exit Sub
            End If

            ' The ACTnext branch only acts when the record differs from the host's current one and
            ' also scans the host grid. The other branch assigns host state on every call and does
            ' no scan.
            If HostApplicationType = GallanexEnumorators.HostApplicationType.ACTnext Then
                If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Contacts OrElse HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Contact Then
                    ' Rows at absolute position 0 or below are skipped, so selecting such a row
                    ' changes nothing in the host.
                    If usrGridExGeneric.GridEX.GetRow.AbsolutePosition > 0 Then
                        Dim contact As Act.Framework.Contacts.Contact = GetContact(usrGridExGeneric.GridEX.GetRow)
                        ' Unlike the company, group and opportunity branches, this one also
                        ' proceeds when the host has no current contact yet.
                        If HostApplication.ApplicationState.CurrentContact Is Nothing OrElse HostApplication.ApplicationState.CurrentContact.ID <> contact.ID Then
                            ' The host's current contact is set and the contact shown only in
                            ' split-screen mode. Without split-screen mode, only the host-grid
                            ' scan below can run.
                            If SplitScreenModeContact = True Then
                                HostApplication.ApplicationState.CurrentContact = contact
                                Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, contact)
                            End If
                            ' kludge to suppress Act! sporadic focus change to last viewed contact record
                            ' repeated firing of selection changed events gui ui
                            ' non-system disabling of form controls 
                            Static ts As DateTime = Microsoft.VisualBasic.DateAndTime.Now

                            ' The scan runs only while the host shows its contact detail view. ts
                            ' is Static, so its value persists between calls and is reset just
                            ' before each scan.
                            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                                If HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then
                                    ' IndexOf gives the contact's place in the host's current
                                    ' list. A result of -1 means it is not listed, and the grid is
                                    ' left alone.
                                    Dim index As Integer = HostApplication.ApplicationState.CurrentContactList.IndexOf(contact)
                                    If index <> -1 Then
                                        ' FindControl returns a plain Object, so Rows, DataSource,
                                        ' ID and row below are resolved by late binding at run
                                        ' time.
                                        Dim grid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("grid", HostApplication)
                                        If grid IsNot Nothing Then
                                            ts = Microsoft.VisualBasic.DateAndTime.Now
                                            Dim CntMin As Integer = 0
                                            ' The scan starts 100 rows before the list index,
                                            ' which relies on the grid order roughly following the
                                            ' list order. For example, index 250 gives CntMin 150,
                                            ' index 102 gives 2, and index 101 or less starts at
                                            ' row 0.
                                            If index > 101 Then
                                                CntMin = index - 100
                                            End If
                                            ' The loop ends at the first row whose bound record
                                            ' has the contact's ID or when the time check below
                                            ' trips. Rows without a DataSource are passed over but
                                            ' still count toward the time check.
                                            For i = CntMin To grid.Rows.Count - 1
                                                Dim row = grid.Rows(i)
                                                If row.DataSource IsNot Nothing Then
                                                    Dim RowID As Guid = row.DataSource.ID
                                                    If RowID = contact.ID Then
                                                        ' Assigning the host grid's row moves its current
                                                        ' row to the match, which keeps the host grid on the
                                                        ' same contact as this view.
                                                        grid.row = i
                                                        Exit For
                                                    End If
                                                End If
                                                ' Seconds is the whole-seconds component of the
                                                ' elapsed span. The loop gives up once it reaches 2,
                                                ' and the time check runs after every row that does
                                                ' not match.
                                                Dim sp As TimeSpan = DateTime.Now - ts
                                                If sp.Seconds > 1 Then
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            End If

                        End If
                    End If

                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Companies OrElse HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Company Then
                    If usrGridExGeneric.GridEX.GetRow.AbsolutePosition > 0 Then
                        ' The company branch requires the host to already have a current company.
                        ' If it has none, nothing is assigned and no scan runs.
                        Dim company As Company = GetCompany(usrGridExGeneric.GridEX.GetRow)
                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                            If HostApplication.ApplicationState.CurrentCompany.ID <> company.ID Then
                                'Set current company
                                HostApplication.ApplicationState.CurrentCompany = company
                                Dim ts As DateTime = Microsoft.VisualBasic.DateAndTime.Now
                                ' The same windowed, time-limited scan as for contacts, but only
                                ' in the host's company list view and against CurrentCompanyList.
                                If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
                                    If HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then
                                        Dim index As Integer = HostApplication.ApplicationState.CurrentCompanyList.IndexOf(company)
                                        If index <> -1 Then
                                            Dim grid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("grid", HostApplication)
                                            If grid IsNot Nothing Then
                                                ' ts is a local here, so it starts fresh on every
                                                ' call; it is reset again just before the scan
                                                ' starts.
                                                ts = Microsoft.VisualBasic.DateAndTime.Now
                                                Dim CntMin As Integer = 0
                                                If index > 101 Then
                                                    CntMin = index - 100
                                                End If
                                                For i = CntMin To grid.Rows.Count - 1
                                                    Dim row = grid.Rows(i)
                                                    If row.DataSource IsNot Nothing Then
                                                        Dim RowID As Guid = row.DataSource.ID
                                                        If RowID = company.ID Then
                                                            grid.row = i
                                                            Exit For
                                                        End If
                                                    End If
                                                    Dim sp As TimeSpan = DateTime.Now - ts
                                                    If sp.Seconds > 1 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Groups OrElse HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Group Then
                    If usrGridExGeneric.GridEX.GetRow.AbsolutePosition > 0 Then
                        ' The group branch mirrors the company branch: it needs an existing
                        ' current group and assigns the new one without any split-screen check.
                        Dim group As Group = GetGroup(usrGridExGeneric.GridEX.GetRow)
                        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                            If HostApplication.ApplicationState.CurrentGroup.ID <> group.ID Then
                                'Set current Group
                                HostApplication.ApplicationState.CurrentGroup = group
                                Dim ts As DateTime = Microsoft.VisualBasic.DateAndTime.Now
                                ' The scan runs only in the host's group list view and against
                                ' CurrentGroupList.
                                If HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
                                    If HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then
                                        Dim index As Integer = HostApplication.ApplicationState.CurrentGroupList.IndexOf(group)
                                        If index <> -1 Then
                                            Dim grid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("grid", HostApplication)
                                            If grid IsNot Nothing Then
                                                ts = Microsoft.VisualBasic.DateAndTime.Now
                                                Dim CntMin As Integer = 0
                                                If index > 101 Then
                                                    CntMin = index - 100
                                                End If
                                                For i = CntMin To grid.Rows.Count - 1
                                                    Dim row = grid.Rows(i)
                                                    If row.DataSource IsNot Nothing Then
                                                        Dim RowID As Guid = row.DataSource.ID
                                                        If RowID = group.ID Then
                                                            grid.row = i
                                                            Exit For
                                                        End If
                                                    End If
                                                    Dim sp As TimeSpan = DateTime.Now - ts
                                                    If sp.Seconds > 1 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities OrElse HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity Then
                    If usrGridExGeneric.GridEX.GetRow.AbsolutePosition > 0 Then
                        Dim opportunity As Opportunity = GetOpportunity(usrGridExGeneric.GridEX.GetRow)
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            If HostApplication.ApplicationState.CurrentOpportunity.ID <> opportunity.ID Then
                                'Set current opportunity
                                If SplitScreenModeContact = True Then
                                    HostApplication.ApplicationState.CurrentOpportunity = opportunity
                                    Gallanex.Common.Classes.ACTAPPFunctions.ShowOpportunity(HostApplication, opportunity)
                                End If
                                Dim ts As DateTime = Microsoft.VisualBasic.DateAndTime.Now
                                ' The scan runs only in the host's opportunity view and against
                                ' CurrentOpportunities.
                                If HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then
                                    If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then
                                        Dim index As Integer = HostApplication.ApplicationState.CurrentOpportunities.IndexOf(opportunity)
                                        If index <> -1 Then
                                            Dim grid As Object = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("grid", HostApplication)
                                            If grid IsNot Nothing Then
                                                ts = Microsoft.VisualBasic.DateAndTime.Now
                                                Dim CntMin As Integer = 0
                                                If index > 101 Then
                                                    CntMin = index - 100
                                                End If
                                                For i = CntMin To grid.Rows.Count - 1
                                                    Dim row = grid.Rows(i)
                                                    If row.DataSource IsNot Nothing Then
                                                        Dim RowID As Guid = row.DataSource.ID
                                                        If RowID = opportunity.ID Then
                                                            grid.row = i
                                                            Exit For
                                                        End If
                                                    End If
                                                    Dim sp As TimeSpan = DateTime.Now - ts
                                                    If sp.Seconds > 1 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Activities Then
                    'DO NOTHING

                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Attachments Then
                    'DO NOTHING

                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Notes Then
                    'DO NOTHING
                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.CustomEntities Then
                    ' For custom entities, splitter positions follow the selected sub-entity. Then
                    ' the full selected sub-entity list, from GetCustomSubEntityList(True), goes
                    ' out through EventCurrentEntityItemsChanged.
                    SplitContainerSetRecordPosition(Me.GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)) 'Get the current position of the sub entity panel splitters and save + store these values
                    RaiseEvent EventCurrentEntityItemsChanged(Me, New CustomEntityItemSelectedEventArgs(Me.GetCustomSubEntityList(True)))
                End If
            Else
                ' For other hosts, the current record is assigned without comparing IDs or
                ' checking the row position, and the host grid is not searched.
                If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Contacts OrElse HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Contact Then
                    HostApplication.ApplicationState.CurrentContact = GetContact(usrGridExGeneric.GridEX.GetRow)
                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Companies OrElse HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Company Then
                    HostApplication.ApplicationState.CurrentCompany = GetCompany(usrGridExGeneric.GridEX.GetRow)
                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Groups OrElse HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Group Then
                    HostApplication.ApplicationState.CurrentGroup = GetGroup(usrGridExGeneric.GridEX.GetRow)
                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities OrElse HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity Then
                    HostApplication.ApplicationState.CurrentOpportunity = GetOpportunity(usrGridExGeneric.GridEX.GetRow)
                ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.CustomEntities Then
                    SplitContainerSetRecordPosition(Me.GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)) 'Get the current position of the sub entity panel splitters and save + store these values
                End If

                ' In this branch the event is raised for every table type, not only for custom
                ' entities as in the ACTnext branch.
                RaiseEvent EventCurrentEntityItemsChanged(Me, New CustomEntityItemSelectedEventArgs(Me.GetCustomSubEntityList(True)))
            End If
            ' Menu conditions are refreshed only after the host state has been updated.
            SetMenuConditions(False)
            Try
                ' Tag mode toggles rows. A selected position not yet in TagModeList is added; one
                ' already there is removed, unless Shift is held, which keeps it. For example,
                ' with TagModeList {2,5}: clicking row 7 gives {2,5,7}, and clicking row 5 alone
                ' gives {2}.
                If uiPanelTagMode.Visible = True Then
                    Dim gx As GridEXSelectedItem
                    For Each gx In usrGridExGeneric.GridEX.SelectedItems
                        ' Positions are stored in TagModeList as Integer values, so the list holds
                        ' one entry per tagged grid position.
                        If TagModeList.IndexOf(gx.Position) = -1 Then
                            TagModeList.Add(Convert.ToInt32(gx.Position))
                        Else
                            If (Control.ModifierKeys = Keys.Shift) Then
                                Continue For
                            End If
                            TagModeList.Remove(Convert.ToInt32(gx.Position))
                        End If
                    Next

                    'First unhook event handlers
                    GridEXRemoveHandlers()
                    ' The handlers are detached so that the Clear and Add calls below do not fire
                    ' this handler again. Finally reattaches them even if the re-selection throws.
                    Try
                        ' The grid selection is replaced wholesale by TagModeList, so the user
                        ' sees every tagged row and not just the latest click.
                        usrGridExGeneric.GridEX.SelectedItems.Clear()

                        For Each row In TagModeList
                            usrGridExGeneric.GridEX.SelectedItems.Add(row)
                        Next
                    Finally
                        'Set up selection handlers again
                        GridEXAddHandlers()
                    End Try
                Else
                    ' Outside tag mode, the accumulated positions are dropped, so turning tag mode
                    ' back on starts from an empty list.
                    TagModeList.Clear()
                End If
            Catch ex As Exception
                ' Tag-mode failures are logged on their own and do not stop the count label below
                ' from updating.
                Gallanex.Common.Utilities.LogError.Write(ex, "TagMode")
            End Try

            ' The label is set after tag mode has rewritten the selection, so in tag mode it
            ' counts all tagged rows.
            lblSelectedText.Text = "Selected " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString

        Catch ex As Exception
            ' Host-sync failures end here, after logging, without the menu, tag-mode or label
            ' updates above.
            LogError.Write(ex, "GridEX1_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicks are handled only in the ACTnextDataGrid view mode; in every other mode they
    ''' are ignored.
    ''' </summary>
    Private Sub GridEX1_DoubleClickSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Me.EntityViewMode = EntityViewMode.ACTnextDataGrid Then
                Dim subEntity As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
                Dim contact As Contact = Nothing
                Dim company As Company = Nothing
                Dim group As Group = Nothing
                Dim opportunity As Opportunity = Nothing
                ' Only the plural table names are matched here, while the selection handler also
                ' accepts the singular ones. For any other table, every typed record stays
                ' Nothing.
                Select Case HostTableName
                    Case ACTData.ACTTableName.Contacts
                        contact = GetContact(usrGridExGeneric.GridEX.GetRow)
                    Case ACTData.ACTTableName.Companies
                        company = GetCompany(usrGridExGeneric.GridEX.GetRow)
                    Case ACTData.ACTTableName.Groups
                        group = GetGroup(usrGridExGeneric.GridEX.GetRow)
                    Case ACTData.ACTTableName.Opportunities
                        opportunity = GetOpportunity(usrGridExGeneric.GridEX.GetRow)
                    Case ACTData.ACTTableName.CustomEntities
                        subEntity = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)
                End Select
                ' The event args carry at most one typed record, the one matching the table. They
                ' also include the binding source's current item, the entity name and manager, the
                ' grid and the preferences, so handlers can act without querying this control.
                Dim e2 As New CustomDoubleClickEventArgs(subEntity, Me.EntityBindingSource.Current, Me.EntityName, Me.EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, PreferencesEntity, contact, company, group, opportunity)
                ' The original sender is passed on, so subscribers see the grid control that
                ' raised the double-click rather than this user control.
                RaiseEvent EventDoubleClicked(sender, e2)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_DoubleClickSelected")
        End Try
    End Sub
#End Region

End Class
