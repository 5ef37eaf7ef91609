' Handles the context-menu commands of the opportunity list control: sorting, sizing, freezing and
' editing columns of the opportunities grid, and switching selector rule rows on or off in bulk.
' Column commands act on the column held in the shared usrGridExOpps.CurrentGridEXColumn, so that
' column must already be set when the menu item is clicked. Selector commands choose their DataSet
' from the menu item's Tag, compared in upper case. Each changed DataSet is written to its
' preferences XML file, then rebound from that file, and finally RefreshOpportunityListPlus
' reloads the list. Some commands delete the saved XML file before rebinding from the same path.
Imports System.Windows.Forms
Imports Gallanex.Common.Classes

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl


#Region "Lookups"
    ''' <summary>
    ''' Shows a Yes/No box that includes the count of rows currently selected in the opportunities
    ''' grid, and only calls Opportunities.CreateLookupGridEx when the user answers Yes. Answering
    ''' No leaves the grid and lookup untouched.
    ''' </summary>
    Private Sub CreateLookupReversed()
        If MessageBox.Show("Create a lookup on contacts excluding the " & Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count.ToString & " selected rows?", "Lookup", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            Gallanex.Common.Classes.Opportunities.CreateLookupGridEx(Me.HostApplication, Me.HostFramework, True, Me.usrGridExOpps.GridEX_Opps, False, True)
        Else

        End If
    End Sub

#End Region

#Region "GridEX Functionality - Windows ContextMenu Events stuff"
#Region "Sort Columns"
    ''' <summary>
    ''' Closes the column menu and lets DoEvents process pending messages before the grid work
    ''' starts. Clearing SortKeys before adding the single new key means only the clicked column
    ''' sorts the root table, for example a previous two-key sort becomes a one-key descending sort.
    ''' </summary>
    Private Sub mnuSortDescending_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSortDescending.Click
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        Me.usrGridExOpps.GridEX_Opps.RootTable.SortKeys.Clear()
        Dim KeyCmd As New Janus.Windows.GridEX.GridEXSortKey
        ' The column is read through the type name rather than the instance field, so it is a
        ' shared value set elsewhere when the column menu was opened.
        KeyCmd.Column = Gallanex.Common.Views.usrGridExOpps.CurrentGridEXColumn
        KeyCmd.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        Me.usrGridExOpps.GridEX_Opps.RootTable.SortKeys.Add(KeyCmd)
    End Sub

    ''' <summary>
    ''' Same steps as the descending handler, with an ascending sort key; any earlier sort keys are
    ''' removed first.
    ''' </summary>
    Private Sub mnuSortAscending_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSortAscending.Click
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        Me.usrGridExOpps.GridEX_Opps.RootTable.SortKeys.Clear()
        Dim KeyCmd As New Janus.Windows.GridEX.GridEXSortKey
        KeyCmd.Column = Gallanex.Common.Views.usrGridExOpps.CurrentGridEXColumn
        KeyCmd.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
        Me.usrGridExOpps.GridEX_Opps.RootTable.SortKeys.Add(KeyCmd)
    End Sub

#End Region
#Region "Size Columns"
    ''' <summary>
    ''' ColumnAutoResize is switched off first so the width fitted to the current column's content
    ''' is kept, rather than the grid stretching its columns to fill its own width.
    ''' </summary>
    Private Sub mnuColumnsBestFit_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsBestFit.Click
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        Me.usrGridExOpps.GridEX_Opps.ColumnAutoResize = False
        Gallanex.Common.Views.usrGridExOpps.CurrentGridEXColumn.AutoSize()
    End Sub
    ''' <summary>
    ''' Same as the single-column best fit, but AutoSizeColumns fits every column of the grid.
    ''' </summary>
    Private Sub mnuColumnsBestFitAll_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsBestFitAll.Click
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        Me.usrGridExOpps.GridEX_Opps.ColumnAutoResize = False
        Me.usrGridExOpps.GridEX_Opps.AutoSizeColumns()
    End Sub

    ''' <summary>
    ''' Toggles ColumnAutoResize. Only when it has just been turned off, each visible column gets 5
    ''' more pixels of width; a visible column 100 wide becomes 105, hidden columns keep their
    ''' width, and each later switch back to off adds another 5.
    ''' </summary>
    Private Sub mnuColumnsAutoFit_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsAutoFit.Click
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        Me.usrGridExOpps.GridEX_Opps.ColumnAutoResize = Not Me.usrGridExOpps.GridEX_Opps.ColumnAutoResize
        If Not Me.usrGridExOpps.GridEX_Opps.ColumnAutoResize Then
            For Each COLX As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExOpps.GridEX_Opps.RootTable.Columns
                If COLX.Visible Then
                    COLX.Width += 5
                End If
            Next
        End If
    End Sub

#End Region
#Region "Pin Columns"
    ''' <summary>
    ''' Wired to mnuColumnsFrozen. The branch is chosen by the sender's caption read by late
    ''' binding: only the exact text "Freeze Column" freezes, any other caption unfreezes every
    ''' column by setting FrozenColumns to 0.
    ''' </summary>
    Private Sub mnuColumnsPinned_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsFrozen.Click
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        If sender.text = "Freeze Column" Then
            Me.usrGridExOpps.GridEX_Opps.ColumnAutoResize = False
            ' Freezing raises the frozen count by one and moves the current column into the last
            ' frozen slot. With none frozen, the count becomes 1 and the column moves to position
            ' 0; a second freeze gives count 2 and position 1, so earlier frozen columns stay
            ' ahead of it.
            Me.usrGridExOpps.GridEX_Opps.FrozenColumns = Me.usrGridExOpps.GridEX_Opps.FrozenColumns + 1
            Gallanex.Common.Views.usrGridExOpps.CurrentGridEXColumn.Position = (Me.usrGridExOpps.GridEX_Opps.FrozenColumns - 1)
        Else
            Me.usrGridExOpps.GridEX_Opps.FrozenColumns = 0
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Passes the Opportunity table and an empty string, along with the shared current column, to
    ''' the shared column editor.
    ''' </summary>
    Private Sub mnuColumnEditDetails_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnEditDetails.Click
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        Gallanex.Common.GridEx.GridExFunctions.GridExColumnEdit(Me.HostApplication, Me.HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity, String.Empty, Gallanex.Common.Views.usrGridExOpps.CurrentGridEXColumn)
    End Sub

    ''' <summary>
    ''' Adds a new column to the opportunities grid through the shared helper, for the Opportunity
    ''' table.
    ''' </summary>
    Private Sub mnuColumnsAddNew_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsAddNew.Click
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        Gallanex.Common.GridEx.GridExFunctions.GridExColumnAdd(Me.HostApplication, Me.HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity, Me.usrGridExOpps.GridEX_Opps, String.Empty)
    End Sub

    ''' <summary>
    ''' Duplicates the shared current column into the opportunities grid, then reloads the list so
    ''' the copy is filled with data.
    ''' </summary>
    Private Sub mnuColumnsDuplicate_Click(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Me.ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        Gallanex.Common.GridEx.GridExFunctions.GridExColumnDuplicate(Me.HostApplication, Me.HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity, String.Empty, Gallanex.Common.Views.usrGridExOpps.CurrentGridEXColumn, Me.usrGridExOpps.GridEX_Opps)
        Me.RefreshOpportunityListPlus()
    End Sub

    ''' <summary>
    ''' Saves ProductName as the product filter field, then removes the saved product list file
    ''' before rebinding from that same path, so the selector does not reuse entries stored under
    ''' the previous filter field. The list is reloaded last.
    ''' </summary>
    Public Sub mnuProductListFilterName_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuProductListFilterName.Click
        Me.PreferencesOLP.SetValue("ProductFilterField", "ProductName")
        'Deletes the user's list of Products
        If System.IO.File.Exists(Me.PreferencesOLP.xmlFileNameOpportunityProductList) Then
            System.IO.File.Delete(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
        End If
        Me.BindProductList(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
        Me.RefreshOpportunityListPlus()
    End Sub
    ''' <summary>
    ''' Same sequence as the name filter, with ItemNumber saved as the product filter field.
    ''' </summary>
    Public Sub mnuProductListFilterItemNumber_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuProductListFilterItemNumber.Click
        Me.PreferencesOLP.SetValue("ProductFilterField", "ItemNumber")
        'Deletes the user's list of Products
        If System.IO.File.Exists(Me.PreferencesOLP.xmlFileNameOpportunityProductList) Then
            System.IO.File.Delete(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
        End If
        Me.BindProductList(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
        Me.RefreshOpportunityListPlus()
    End Sub

    ''' <summary>
    ''' Sets isEnabled to the string "TRUE" on every row of the "Rules" table chosen by the sender's
    ''' Tag. Both sides of each Case are upper-cased, so Tag matching ignores case. Each DataSet is
    ''' written with its schema before it is rebound, because the Bind methods take the file path
    ''' and so read the state just saved. The DateRange case does nothing, and "Stages" only reloads
    ''' the list.
    ''' </summary>
    Public Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectAll.Click
        Select Case sender.tag.ToString.ToUpper
            Case "GridEX_ColorRules".ToUpper
                For Each oRow As DataRow In Me.oDSTasksColorsRules.Tables("Rules").Rows
                    oRow("isEnabled") = "TRUE"
                Next
                ' Color rules are saved but not rebound; only the list reload follows.
                Me.oDSTasksColorsRules.WriteXml(Me.PreferencesOLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_DateRange".ToUpper

            Case "GridEX_ProductList".ToUpper
                For Each oRow As DataRow In Me.oDSOpportunityProductList.Tables("Rules").Rows
                    oRow("isEnabled") = "TRUE"
                Next
                Me.oDSOpportunityProductList.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityProductList, XmlWriteMode.WriteSchema)
                Me.BindProductList(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
                ' The product list colouring runs after the bind, so it works on the rows just
                ' bound.
                Me.GridEX_ProductList_BackgroundColorizer()
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Process".ToUpper
                For Each oRow As DataRow In Me.oDSOpportunityProcess.Tables("Rules").Rows
                    oRow("isEnabled") = "TRUE"
                Next
                Me.oDSOpportunityProcess.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityProcess, XmlWriteMode.WriteSchema)
                Me.BindProcess(Me.PreferencesOLP.xmlFileNameOpportunityProcess)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Status".ToUpper
                For Each oRow As DataRow In Me.oDSOpportunityStatus.Tables("Rules").Rows
                    oRow("isEnabled") = "TRUE"
                Next
                Me.oDSOpportunityStatus.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityStatus, XmlWriteMode.WriteSchema)
                Me.BindStatus(Me.PreferencesOLP.xmlFileNameOpportunityStatus)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_AvailUsers".ToUpper
                For Each oRow As DataRow In Me.oDSTasksAvailUsers.Tables("Rules").Rows
                    oRow("isEnabled") = "TRUE"
                Next
                Me.oDSTasksAvailUsers.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityAvailUsers, XmlWriteMode.WriteSchema)
                Me.BindAvailUsers(Me.PreferencesOLP.xmlFileNameOpportunityAvailUsers)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Options".ToUpper
                For Each oRow As DataRow In Me.oDSTasksOptions.Tables("Rules").Rows
                    oRow("isEnabled") = "TRUE"
                Next
                Me.oDSTasksOptions.WriteXml(Me.PreferencesOLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
                Me.BindTaskOptions(Me.PreferencesOLP.xmlFileNameTaskOptions)
                Me.RefreshOpportunityListPlus()

            Case "Stages".ToUpper
                RefreshOpportunityListPlus()
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of the select-all handler, storing the string "FALSE" in isEnabled for every rule
    ''' row, then saving, rebinding and reloading. There is no "Stages" case here, so that Tag
    ''' matches nothing and nothing happens.
    ''' </summary>
    Public Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Select Case sender.tag.ToString.ToUpper
            Case "GridEX_ColorRules".ToUpper
                For Each oRow As DataRow In Me.oDSTasksColorsRules.Tables("Rules").Rows
                    oRow("isEnabled") = "FALSE"
                Next
                Me.oDSTasksColorsRules.WriteXml(Me.PreferencesOLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_DateRange".ToUpper

            Case "GridEX_ProductList".ToUpper
                For Each oRow As DataRow In Me.oDSOpportunityProductList.Tables("Rules").Rows
                    oRow("isEnabled") = "FALSE"
                Next
                Me.oDSOpportunityProductList.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityProductList, XmlWriteMode.WriteSchema)
                Me.BindProductList(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
                Me.GridEX_ProductList_BackgroundColorizer()
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Process".ToUpper
                For Each oRow As DataRow In Me.oDSOpportunityProcess.Tables("Rules").Rows
                    oRow("isEnabled") = "FALSE"
                Next
                Me.oDSOpportunityProcess.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityProcess, XmlWriteMode.WriteSchema)
                Me.BindProcess(Me.PreferencesOLP.xmlFileNameOpportunityProcess)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Status".ToUpper
                For Each oRow As DataRow In Me.oDSOpportunityStatus.Tables("Rules").Rows
                    oRow("isEnabled") = "FALSE"
                Next
                Me.oDSOpportunityStatus.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityStatus, XmlWriteMode.WriteSchema)
                Me.BindStatus(Me.PreferencesOLP.xmlFileNameOpportunityStatus)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_AvailUsers".ToUpper
                For Each oRow As DataRow In Me.oDSTasksAvailUsers.Tables("Rules").Rows
                    oRow("isEnabled") = "FALSE"
                Next
                Me.oDSTasksAvailUsers.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityAvailUsers, XmlWriteMode.WriteSchema)
                Me.BindAvailUsers(Me.PreferencesOLP.xmlFileNameOpportunityAvailUsers)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Options".ToUpper
                For Each oRow As DataRow In Me.oDSTasksOptions.Tables("Rules").Rows
                    oRow("isEnabled") = "FALSE"
                Next
                Me.oDSTasksOptions.WriteXml(Me.PreferencesOLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
                Me.BindTaskOptions(Me.PreferencesOLP.xmlFileNameTaskOptions)
                Me.RefreshOpportunityListPlus()
        End Select
    End Sub

    ''' <summary>
    ''' Opens the filters for choosing several entries rather than all or none.
    ''' </summary>
    Public Sub mnuSelectMultiple_click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectMultiple.Click
        Me.OpenFilters()
    End Sub
    ''' <summary>
    ''' Reloads the selector named by the sender's Tag. Status and ProductList have their saved
    ''' files deleted before rebinding; Process, AvailUsers and Options rebind from the files as
    ''' they stand; DateRange is rebound with True as its second argument; ColorRules only reloads
    ''' the list.
    ''' </summary>
    Public Sub mnuSelectorRefresh_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectorRefresh.Click
        Select Case sender.tag.ToString.ToUpper
            Case "GridEX_ColorRules".ToUpper
                Me.RefreshOpportunityListPlus()

            Case "GridEX_DateRange".ToUpper
                BindDateRange(Me.PreferencesOLP.xmlFileNameOpportunityDates, True)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Process".ToUpper
                Me.BindProcess(Me.PreferencesOLP.xmlFileNameOpportunityProcess)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_ProductList".ToUpper
                ' Deletes the user's list of Products
                If System.IO.File.Exists(Me.PreferencesOLP.xmlFileNameOpportunityProductList) Then
                    System.IO.File.Delete(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
                End If
                Me.BindProductList(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
                Me.GridEX_ProductList_BackgroundColorizer()
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Status".ToUpper
                ' Deletes the user's saved list of Status
                If System.IO.File.Exists(Me.PreferencesOLP.xmlFileNameOpportunityStatus) Then
                    System.IO.File.Delete(Me.PreferencesOLP.xmlFileNameOpportunityStatus)
                End If
                Me.BindStatus(Me.PreferencesOLP.xmlFileNameOpportunityStatus)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_AvailUsers".ToUpper
                Me.BindAvailUsers(Me.PreferencesOLP.xmlFileNameOpportunityAvailUsers)
                Me.RefreshOpportunityListPlus()

            Case "GridEX_Options".ToUpper
                Me.BindTaskOptions(Me.PreferencesOLP.xmlFileNameTaskOptions)
                Me.RefreshOpportunityListPlus()
        End Select
    End Sub

    ''' <summary>
    ''' Selects only the members of the team whose Guid is in the sender's Tag. Nothing happens for
    ''' the BasicUser product tier or when no Tag is set. Any exception is logged under this
    ''' handler's name and not rethrown, so a failure part way leaves the rows as far as they were
    ''' changed.
    ''' </summary>
    Public Sub BaseTeamsCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles BaseTeamCommand.Click
        Try
            If Me.HostFramework.LicenseManager.ProductTier <> Act.Shared.Licensing.ProductTier.BasicUser Then

                ' A team is attached to the button: select only the members of that team
                If Not sender.tag = Nothing Then
                    ' Every user row is disabled first, so users outside the team end up
                    ' unselected rather than keeping their earlier state.
                    For Each oRow As DataRow In Me.oDSTasksAvailUsers.Tables("Rules").Rows
                        oRow("isEnabled") = "FALSE"
                    Next
                    ' The Tag must hold a Guid for the CType. Each roster member is matched to a
                    ' rule row by comparing the row's Key text with the user ID text; roster
                    ' members with no matching row are skipped, and the work grows with roster
                    ' size times row count.
                    For Each U As Act.Framework.Users.User In HostFramework.Teams.GetTeam(CType(sender.tag, Guid)).Roster
                        For Each oRow As DataRow In Me.oDSTasksAvailUsers.Tables("Rules").Rows
                            If oRow("Key").ToString = U.ID.ToString Then
                                oRow("isEnabled") = "TRUE"
                            End If
                        Next
                    Next

                    ' The new selection is saved to the users XML file before the reload.
                    Me.oDSTasksAvailUsers.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityAvailUsers, XmlWriteMode.WriteSchema)
                    ' BindSelectors is set to True before RefreshOpportunityListPlus is called.
                    Me.BindSelectors = True
                    Me.RefreshOpportunityListPlus()
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try
    End Sub
#End Region

#Region "Get Product Details from the Product Database"

    ''' <summary>
    ''' Adds product columns to the given table, doing nothing when HostFramework is Nothing. The
    ''' table is changed in place.
    ''' </summary>
    Public Sub GetDataColumnsFromProductDatabase(ByRef dt As DataTable)
        If Me.HostFramework Is Nothing Then
            Exit Sub
        Else
            Try
                ' NeedToDoDataColumns is set to True right here, so the fixed list of columns
                ' below is the branch that runs.
                Dim NeedToDoDataColumns As Boolean = True
                If NeedToDoDataColumns Then
                    ' Each column is added only when no column of that name exists, so repeated
                    ' calls never add duplicates and a column the table already has keeps its
                    ' existing type. The types are looked up from their full names: Decimal for
                    ' Position, Cost and Price, DateTime for the two dates, Guid for ID and String
                    ' for ItemNumber and Name.
                    If dt.Columns("Position") Is Nothing Then dt.Columns.Add("Position", Type.GetType("System.Decimal"))
                    If dt.Columns("Cost") Is Nothing Then dt.Columns.Add("Cost", Type.GetType("System.Decimal"))
                    If dt.Columns("CreateDate") Is Nothing Then dt.Columns.Add("CreateDate", Type.GetType("System.DateTime"))
                    If dt.Columns("EditDate") Is Nothing Then dt.Columns.Add("EditDate", Type.GetType("System.DateTime"))
                    If dt.Columns("ID") Is Nothing Then dt.Columns.Add("ID", Type.GetType("System.Guid"))
                    If dt.Columns("ItemNumber") Is Nothing Then dt.Columns.Add("ItemNumber", Type.GetType("System.String"))
                    If dt.Columns("Name") Is Nothing Then dt.Columns.Add("Name", Type.GetType("System.String"))
                    If dt.Columns("Price") Is Nothing Then dt.Columns.Add("Price", Type.GetType("System.Decimal"))
                Else
                    For Each fldDesc As Act.Framework.Opportunities.ProductFieldDescriptor In Me.HostFramework.Products.GetSuperProductFieldDescriptors
                        If dt.Columns(fldDesc.ColumnName) Is Nothing Then
                            dt.Columns.Add(fldDesc.ColumnName, Type.GetType(fldDesc.PropertyType.FullName))
                        End If
                    Next
                End If


            Catch ex As Exception
                ' Errors are logged and swallowed; columns added before a failure stay on the
                ' table.
                Utilities.LogError.Write(ex, "GetDataColumnsFromProductDatabase")
            End Try


        End If
    End Sub


#End Region


End Class
