' Handles the grid's toolbar and selector-panel commands for this user control: the sort dialog,
' the group-by dialog, the user-selection dialog, and the select-all, select-none, refresh and
' team commands of the filter selectors. Most commands change an in-memory dataset or a
' preference, write it back to its XML or preference store, rebind the affected panel, and then
' call RefreshList to reload the grid. OpenSort and OpenGroupBy detach the host application
' handlers before showing their dialog and re-attach them afterwards. The available-users file key
' gets a ".Dashboard" suffix when the parent form is a dashboard view or designer, so those forms
' keep a separate user selection.
Imports System.Runtime.InteropServices
Imports Act.Framework.DateTimes
Imports Act.Framework.Groups
Imports Act.Framework.Lookups
Imports Act.Framework.Users
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Grid
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Controls
Imports Gallanex.Common.dsMain
Imports Gallanex.Common.Grid
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Member Variables "

#End Region

#Region " Sorting "


    ''' <summary>
    ''' Shows the sort dialog over the current grid and the entity's existing criteria. On OK, the
    ''' chosen grid sort keys become EntitySortCriteria, the column sort indicators are redrawn, and
    ''' the list is reloaded. The handlers are re-attached after the Try block, so they come back
    ''' even when an error is logged.
    ''' </summary>
    Private Sub OpenSort()
        Try
            RemoveHostAppplicationHandlers()
            Dim sfrm As New frmSort(HostTableName, usrGridExGeneric.GridEX, CType(EntitySortCriteria, SortCriteria()))
            If sfrm.ShowDialog() = DialogResult.OK Then
                ' In virtual mode the new criteria are only stored in EntitySortCriteria. The
                ' other branch also unbinds the grid, clears the grid's own sort keys and saves
                ' the criteria to preferences.
                If VirtualMode Then
                    For Each col As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        col.SortIndicator = CType(1, Janus.Windows.GridEX.SortIndicator)
                    Next
                    EntitySortCriteria = GetSortCriteriaFromGridEx(sfrm.GetSortKeys)
                Else
                    For Each col As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        col.SortIndicator = CType(0, Janus.Windows.GridEX.SortIndicator)
                    Next
                    ' The grid is left with no data source and no sort keys here. RefreshList
                    ' further down is the call that reloads the list under the new criteria.
                    usrGridExGeneric.GridEX.DataSource = Nothing
                    usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
                    EntitySortCriteria = GetSortCriteriaFromGridEx(sfrm.GetSortKeys)
                    SaveSortCriteriaToPreference()
                End If

                ' Every column is first reset to indicator value 1, and then only the chosen sort
                ' columns get 2 for ascending or 3 for any other order, so a column dropped from
                ' the sort loses its marker. For example, keys Name ascending and City descending
                ' give Name 2, City 3 and every other column 1.
                For Each col As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    col.SortIndicator = CType(1, Janus.Windows.GridEX.SortIndicator)
                Next
                For Each sort As Janus.Windows.GridEX.GridEXSortKey In sfrm.GetSortKeys
                    ' IIf evaluates both branches and returns Object, so the outer CType converts
                    ' the result back to SortIndicator.
                    sort.Column.SortIndicator = CType(IIf(sort.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, CType(2, Janus.Windows.GridEX.SortIndicator), CType(3, Janus.Windows.GridEX.SortIndicator)), Janus.Windows.GridEX.SortIndicator)
                Next
                RefreshList()
            End If
            sfrm.Dispose()
        Catch exp As Exception
            LogError.Write(exp, "OpenSort")
        End Try
        AddHostAppplicationHandlers()
    End Sub

#End Region

#Region " Grouping "

    ''' <summary>
    ''' Display groupBy form to let user select columns to group BY
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OpenGroupBy()
        Dim bResult As Boolean
        RemoveHostAppplicationHandlers()
        Try
            ' The comparison is case-sensitive against the exact text "TRUE".
            bResult = CType(IIf(PreferencesEntity.GetValue("PullProductFields") = "TRUE", True, False), Boolean)
            Dim sDisplayProductFields As String
            sDisplayProductFields = PreferencesEntity.GetValue("DisplayProductFields").ToString.ToUpper()
            ' The group-by box is shown before the dialog opens. Abort and OK then decide its
            ' final visibility, while Cancel leaves it visible.
            Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True
            Dim grpfrm As New frmGroupBy(usrGridExGeneric.GridEX)
            Select Case grpfrm.ShowDialog()
                Case DialogResult.Abort
                    ' Abort sets the current row to -3, removes every group and hides the box,
                    ' without saving the layout or reloading the list.
                    usrGridExGeneric.GridEX.Row = -3
                    usrGridExGeneric.GridEX.RootTable.Groups.Clear()
                    Me.usrGridExGeneric.GridEX.GroupByBoxVisible = False

                Case DialogResult.OK
                    ' OK replaces the old groups with the dialog's groups and mode, and hides the
                    ' box again if the dialog returned none. The layout is saved before the
                    ' options UI and the list are refreshed.
                    usrGridExGeneric.GridEX.RootTable.Groups.Clear()
                    Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True
                    usrGridExGeneric.GridEX.RootTable.Groups.AddRange(grpfrm.getGroups)
                    usrGridExGeneric.GridEX.GroupMode = grpfrm.getGroupMode
                    If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then Me.usrGridExGeneric.GridEX.GroupByBoxVisible = False
                    LayoutSaveGridEx()
                    RefreshOptionsUI()
                    RefreshList()

                Case DialogResult.Cancel
            End Select
            grpfrm.Dispose()
        Catch exp As Exception
            LogError.Write(exp, "OpenGroupBy")
        End Try


        AddHostAppplicationHandlers()
    End Sub


#End Region

#Region " Users Selection "
    ''' <summary>
    ''' The dialog works on dsAvailableUsers. On OK the dataset is written with its schema, rebound
    ''' from that same file and the list reloaded. On any other result the panel is only rebound
    ''' from the file as last saved, with no write and no reload.
    ''' </summary>
    Private Sub UsersSelect()
        Try
            Dim sfrm As New frmSelectUsers(HostApplication, HostFramework, dsAvailableUsers)

            ' Both sides of the form-name test are upper-cased, so the match ignores case. For
            ' example, entity "Contacts" on a form named "DashboardView" gives the file key
            ' "Contacts.Dashboard".
            Dim userDashboard As String = String.Empty
            If Me.ParentForm IsNot Nothing Then
                If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                    userDashboard = ".Dashboard"
                End If
            End If

            If sfrm.ShowDialog() = DialogResult.OK Then

                dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode), XmlWriteMode.WriteSchema)

                BindAvailUsers(Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode))
                RefreshList()
            Else
                BindAvailUsers(Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode))
            End If
        Catch exp As Exception
            LogError.Write(exp, "UsersSelected")
        End Try
    End Sub


#End Region

#Region " Filtering "

#Region " BackEnd Filtering "

#End Region

#Region " Custom Filtering "


#Region " Teams, Users, DateRange, ColorRules, Custom1, Custom2 "

    ''' <summary>
    ''' Select All the items
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bbSelectAll_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Dispatches on the clicked item's Tag, upper-cased; each literal is upper-cased too, so
        ' the match ignores case. A tag matching no branch does nothing, and a Nothing tag throws
        ' on ToString and is logged.
        Try
            Dim sCustomFilter As String
            sCustomFilter = e.Item.Tag.ToString.ToUpper

            'Action depends on selector sender
            If sCustomFilter = "GridEX_Queries".ToUpper Then
                ' The queries tag and the color-rules tag both enable every row of the color-rules
                ' table, storing the string "TRUE", then persist the table with its schema before
                ' reloading.
                For Each row As DataRow In dsColorsRule.Tables("Rules").Rows
                    row("isEnabled") = "TRUE"
                Next
                dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)
                RefreshList()

            ElseIf sCustomFilter = "GridEX_ColorRules".ToUpper Then
                For Each row As DataRow In dsColorsRule.Tables("Rules").Rows
                    row("isEnabled") = "TRUE"
                Next
                dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)
                RefreshList()

            ElseIf sCustomFilter = "GridEX_DateRange".ToUpper Then
                ' The date range has no select-all action, so this leaves without a reload.
                Exit Sub

            ElseIf sCustomFilter = "GridEX_AvailUsers".ToUpper Then
                ' Every user row is enabled and saved under the same dashboard-aware key that
                ' UsersSelect uses. BindAvailUsers then rebuilds the panel from that file before
                ' the reload.
                For Each row As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    row("isEnabled") = "TRUE"
                Next
                Dim userDashboard As String = String.Empty
                If Me.ParentForm IsNot Nothing Then
                    If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                        userDashboard = ".Dashboard"
                    End If
                End If
                dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode), XmlWriteMode.WriteSchema)
                BindAvailUsers(Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode))
                RefreshList()

            ElseIf sCustomFilter = "GridEX_Custom1".ToUpper Then
                ' The preference key combines the entity with the currently chosen custom field.
                ' For example, entity "Contacts" and field "Region" give
                ' "Contacts.Filter1.Region.Selected", which is set to the marker "<<ALL>>" before
                ' BindPanelCustom1 rebuilds the panel.
                Preferences.SetValue(EntityName & ".Filter1." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<ALL>>")
                BindPanelCustom1()
                RefreshList()

            ElseIf sCustomFilter = "GridEX_Custom2".ToUpper Then
                ' Same as Custom1, but uses the Filter2 prefix and the CurrentCustom2FieldName
                ' preference.
                Preferences.SetValue(EntityName & ".Filter2." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<ALL>>")
                BindPanelCustom2()
                RefreshList()

            ElseIf sCustomFilter = "Stages".ToUpper Then
                ' The stages selector keeps no stored selection here, so only the list is
                ' reloaded.
                RefreshList()
            End If

        Catch exp As Exception
            LogError.Write(exp, "mnuSelectAll_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Select none of items
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bbSelectNone_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Mirrors bbSelectAll_Click, writing "FALSE" and "<<NONE>>" instead. It has no stages
        ' branch, so a stages tag does nothing here.
        Try
            Dim sCustomFilter As String
            sCustomFilter = e.Item.Tag.ToString.ToUpper

            'Action depends on selector sender
            If sCustomFilter = "GridEX_Queries".ToUpper Then
                For Each row As DataRow In dsColorsRule.Tables("Rules").Rows
                    row("isEnabled") = "FALSE"
                Next
                dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)
                RefreshList()


            ElseIf sCustomFilter = "GridEX_ColorRules".ToUpper Then
                For Each row As DataRow In dsColorsRule.Tables("Rules").Rows
                    row("isEnabled") = "FALSE"
                Next
                dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)
                RefreshList()

            ElseIf sCustomFilter = "GridEX_DateRange".ToUpper Then
                Exit Sub

            ElseIf sCustomFilter = "GridEX_AvailUsers".ToUpper Then

                For Each row As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    row("isEnabled") = "FALSE"
                Next


                Dim userDashboard As String = String.Empty
                If Me.ParentForm IsNot Nothing Then
                    If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                        userDashboard = ".Dashboard"
                    End If
                End If

                dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode), XmlWriteMode.WriteSchema)
                BindAvailUsers(Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode))
                RefreshList()
            ElseIf sCustomFilter = "GridEX_Custom1".ToUpper Then
                ' Writes the same key as select-all, so whichever of the two ran last decides the
                ' Custom1 selection.
                Preferences.SetValue(EntityName & ".Filter1." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<NONE>>")
                BindPanelCustom1()
                RefreshList()
            ElseIf sCustomFilter = "GridEX_Custom2".ToUpper Then
                Preferences.SetValue(EntityName & ".Filter2." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<NONE>>")
                BindPanelCustom2()
                RefreshList()

            End If

        Catch exp As Exception
            LogError.Write(exp, "mnuSelectNone_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Refresh lists of the corresponding selector
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bbSelectorRefresh_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Unlike the select-all and select-none handlers, this one returns early when Tag is
        ' Nothing. For queries, "refresh" applies the query selected in GridEX_Queries. For the
        ' users and custom selectors it deletes the saved selection file and rebuilds the panel.
        Try
            Dim sCustomFilter As String
            If e.Item.Tag Is Nothing Then Exit Sub
            sCustomFilter = e.Item.Tag.ToString.ToUpper

            If sCustomFilter = "GridEX_Queries".ToUpper Then
                Try
                    PopupMenuPanelCustom1.HidePopup()
                    Cursor.Current = Cursors.WaitCursor

                    Try
                        ' The current row of the queries grid is cast to the format-condition
                        ' type. Its Key names the saved filter or query file to open.
                        Dim qry As GridEXFormatCondition = CType(GridEX_Queries.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition)
                        Dim sQuery As String = qry.Key
                        ' The Key of the selected query row names the filter file. For
                        ' example, key "Open" on entity "Contacts" gives "<workgroup
                        ' path>\Gallanex\Toolkit\Contacts\Open.FLT".
                        Dim sFilterFileName As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & "\" & sQuery & ".FLT"

                        ' Activities apply the .FLT filter and return right after RefreshList.
                        ' Every other table loads saved lookup criteria and opens the host's
                        ' advanced query UI without reloading the list here.
                        Select Case HostTableName
                            Case ACTTableName.Activities
                                'rest of the code is in FilterOpenAndApply()
                                FilterOpenAndApply(sFilterFileName)
                                RefreshList()
                                Exit Sub

                            Case Else
                                'load and apply selected advanced queri:
                                Dim query As Act.Framework.Lookups.Criteria()
                                Dim fqm As IO.FileStream
                                ' The extension depends on the table: Contacts .QRY, Companies
                                ' .CRY, Groups .GRY and Opportunities .ORY, and any other table
                                ' keeps .QRY. For example, key "Open" on Companies opens
                                ' "<workgroup path>\Queries\Open.CRY".
                                Dim sExtension As String = ".QRY"
                                Select Case HostTableName
                                    Case ACTTableName.Contacts
                                        sExtension = ".QRY"
                                    Case ACTTableName.Companies
                                        sExtension = ".CRY"
                                    Case ACTTableName.Groups
                                        sExtension = ".GRY"
                                    Case ACTTableName.Opportunities
                                        sExtension = ".ORY"
                                End Select
                                ' FileMode.Open throws if the file is missing. The inner Catch
                                ' logs it under "GridEX_Queries_dblClick", and no query is shown.
                                fqm = New IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & sQuery & sExtension, IO.FileMode.Open)
                                Try
                                    query = HostFramework.Lookups.LoadLookupCriteria(fqm)
                                Finally
                                    ' The stream is closed after loading the criteria, even when
                                    ' loading fails, before the query is shown.
                                    fqm.Close()
                                End Try
                                HostApplication.UILookupManager.ShowAdvancedQuery(query)
                        End Select


                    Catch exp As Exception
                        LogError.Write(exp, "GridEX_Queries_dblClick")
                    End Try

                Catch exp As Exception
                    ' This outer Catch sees only failures from hiding the popup or setting the
                    ' cursor, because the inner Try handles all of the query work.
                    LogError.Write(exp, "mnuSelectorRefresh_Click:GridEX_Queries")
                End Try


            ElseIf sCustomFilter = "GridEX_ColorRules".ToUpper Then
                ' Color rules keep no cache file, so a refresh only reloads the list.
                RefreshList()
            ElseIf sCustomFilter = "GridEX_DateRange".ToUpper Then
                BindDateRange(True)
                RefreshList()

            ElseIf sCustomFilter = "GridEX_AvailUsers".ToUpper Then
                Dim userDashboard As String = String.Empty
                If Me.ParentForm IsNot Nothing Then
                    If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                        userDashboard = ".Dashboard"
                    End If
                End If
                ' The saved user selection is discarded before BindAvailUsers is called with the
                ' same path.
                Dim sFileAvailableUsers As String = Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode)
                If System.IO.File.Exists(sFileAvailableUsers) Then System.IO.File.Delete(sFileAvailableUsers)

                BindAvailUsers(sFileAvailableUsers)
                RefreshList()
            ElseIf sCustomFilter = "GridEX_Custom1".ToUpper Then
                ' The Custom1 file is keyed by the entity and the CurrentCustom1Picklist
                ' preference; deleting it before BindPanelCustom1 drops the saved picklist
                ' selection.
                Dim sFileName As String = Preferences.PanelCustom1FileName(EntityName, Preferences.GetValue(EntityName & ".Filter.CurrentCustom1Picklist"))
                If System.IO.File.Exists(sFileName) Then System.IO.File.Delete(sFileName)
                BindPanelCustom1()
                RefreshList()
            ElseIf sCustomFilter = "GridEX_Custom2".ToUpper Then
                ' Custom2 reads its picklist name through PreferencesEntity rather than
                ' Preferences; otherwise it follows the Custom1 steps.
                Dim sFileName As String = Preferences.PanelCustom2FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2Picklist"))
                If System.IO.File.Exists(sFileName) Then System.IO.File.Delete(sFileName)
                BindPanelCustom2()
                RefreshList()

            End If

        Catch exp As Exception
            LogError.Write(exp, "mnuSelectorRefresh_Click")
        End Try
    End Sub

#End Region


#Region " Teams "

    ''' <summary>
    ''' The Tag carries the team's GUID as text. Every user row is disabled, and then each row whose
    ''' Key equals a roster member's ID is re-enabled. Roster members with no matching row are
    ''' ignored.
    ''' </summary>
    Private Sub bbTeamsCommand_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try

            ' A Tag of Nothing skips the whole command, with no write and no reload.
            If Not e.Item.Tag = Nothing Then

                Dim row As DataRow

                For Each row In dsAvailableUsers.Tables("Rules").Rows
                    row("isEnabled") = "FALSE"
                Next

                ' New Guid throws a FormatException on text that isn't a GUID. It is logged, and
                ' by then the in-memory rows are already all "FALSE" but not yet written.
                Dim colUsers As User() = HostFramework.Teams.GetTeam(New Guid(e.Item.Tag.ToString)).Roster
                ' Each roster member scans the whole Rules table, so the work grows with the
                ' roster size times the row count.
                For inx As Integer = 0 To colUsers.Length - 1

                    For Each row In dsAvailableUsers.Tables("Rules").Rows
                        If row("Key").ToString = colUsers(inx).ID.ToString Then
                            row("isEnabled") = "TRUE"
                        End If
                    Next
                Next

                Dim userDashboard As String = String.Empty
                If Me.ParentForm IsNot Nothing Then
                    If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                        userDashboard = ".Dashboard"
                    End If
                End If

                ' The roster selection is saved under the dashboard-aware key. The panel is then
                ' refreshed through RefreshOptionsUI rather than by rebinding from the file.
                dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName & userDashboard, EntityTabMode), XmlWriteMode.WriteSchema)
                RefreshOptionsUI()
                RefreshList()
            End If
        Catch exp As Exception
            LogError.Write(exp, "BaseTeamsCommand_Click")
        End Try

    End Sub



#End Region

#End Region

#End Region


End Class
