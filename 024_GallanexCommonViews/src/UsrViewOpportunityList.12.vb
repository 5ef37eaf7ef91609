' Manages the opportunity list's product and status selector grids and the right-click menus of
' the product, status and date range grids. Each selector is a "Rules" table persisted as an XML
' file with schema. The load methods read that file or build default rows from the host's products
' or statuses, write it back, then clear and re-read it, so memory matches the file. The bind
' methods wrap each row for the grid, sort and bind the result. Ticking a checkbox flips the row's
' isEnabled, saves, rebinds and refreshes the opportunity list.
Imports System.Collections
Imports System.Data.SqlClient

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.GridEx.Sorting

Imports Act.Shared
Imports Act.Shared.Utilities

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl


#Region " User Defines "
#End Region


#Region " Designer Declarations "


#End Region


#Region " Filtering / Sorting "

#End Region


#Region " PRODUCT LIST SELECTOR "

    ''' <summary>
    ''' Right-click opens the product context menu, after the menu items it shares with other grids
    ''' are set up for this grid.
    ''' </summary>
    Public Sub GridEX_ProductList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXProductList.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim oHT As Janus.Windows.GridEX.GridArea = Me.GridEXProductList.HitTest(e.X, e.Y)
            ' Right-clicks over grid areas 14 or 4 open no menu.
            If oHT = CType(14, Janus.Windows.GridEX.GridArea) OrElse oHT = CType(4, Janus.Windows.GridEX.GridArea) Then
                Exit Sub
            End If
            ' The same menu items serve several grids, so their enabled and visible state is reset
            ' on every open; the team selector is hidden here.
            Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False

            ' The Tag records which grid opened the shared menu.
            Me.mnuSelectAll.Tag = "GridEX_ProductList"
            Me.mnuSelectNone.Tag = "GridEX_ProductList"
            Me.mnuSelectorRefresh.Tag = "GridEX_ProductList"

            ' The comparison ignores case. Only "ProductName" ticks the name filter item; any
            ' other stored value, including an empty one, ticks the item-number filter.
            If PreferencesOLP.GetValue("ProductFilterField").ToUpper = "ProductName".ToUpper Then
                Me.mnuProductListFilterName.Checked = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuProductListFilterItemNumber.Checked = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.mnuProductListFilterName.Checked = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuProductListFilterItemNumber.Checked = Janus.Windows.UI.InheritableBoolean.True
            End If
            Me.ContextMenuProductList.Show(Me)
        End If
    End Sub

    Private Sub GridEX_ProductList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Do nothing...
    End Sub

    ''' <summary>
    ''' Sets the grid's background from how many bound items are enabled: grey when the list is
    ''' empty, yellow when items exist but none is enabled, white when all are enabled, and pale
    ''' yellow for a partial selection.
    ''' </summary>
    Private Sub GridEX_ProductList_BackgroundColorizer()
        Dim SelectedCount As Integer = 0

        ' Counts the enabled wrappers in the bound list; BindProductList rebuilds that list, so
        ' this runs after binding.
        Dim oCondition As myGridEXFormatCondition
        For Each oCondition In Me.AryOpportuityProductList
            If oCondition.Enabled Then SelectedCount = SelectedCount + 1
        Next

        ' Color Handling
        Select Case SelectedCount
            ' Case 0 is tested first, so an empty list (0 of 0) turns grey rather than white.
            Case 0
                If Me.AryOpportuityProductList.Count = 0 Then
                    Me.GridEXProductList.RowFormatStyle.BackColor = System.Drawing.Color.LightGray
                    Me.GridEXProductList.BackColor = System.Drawing.Color.LightGray
                Else
                    ' Make the grid Yellow
                    Me.GridEXProductList.RowFormatStyle.BackColor = System.Drawing.Color.Yellow
                    Me.GridEXProductList.BackColor = System.Drawing.Color.Yellow
                End If
            ' With 5 items and 5 enabled the grid turns white; with 2 of 5 it falls to Case Else.
            Case Me.AryOpportuityProductList.Count
                ' all selected so  make white
                Me.GridEXProductList.RowFormatStyle.BackColor = System.Drawing.Color.White
                Me.GridEXProductList.BackColor = System.Drawing.Color.White
            ' RGB 255,255,192 is the pale yellow shown when some items, but not all, are selected.
            Case Else
                'some selected so make it not white
                Me.GridEXProductList.RowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
                Me.GridEXProductList.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        End Select
    End Sub

    ''' <summary>
    ''' Fires when a row's selector checkbox is toggled; other column changes are ignored. Any
    ''' exception is logged and swallowed.
    ''' </summary>
    Private Sub GridEX_ProductList_CellValueChanged(ByVal sender As Object, ByVal e As Global.Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXProductList.CellValueChanged

        Try
            If e.Column.ActAsSelector Then
                ' Setup a handler flag
                Dim lFlagValueTemp As Boolean = False
                Dim ProductListKey As String
                ' GetRow is the grid's current row, which is the row just toggled; its bound
                ' item's Key identifies the rule.
                lFlagValueTemp = Me.GridEXProductList.GetRow.IsChecked
                ProductListKey = Me.GridEXProductList.GetRow.DataRow.Key
                ' Find the rule set base on the Rule Key 
                Dim oDataRow As DataRow
                ' Every rule row whose Column2 equals the key is updated, so duplicate rows all
                ' take the new state. The defaults builder sets Key equal to Column2, which makes
                ' this match work.
                For Each oDataRow In Me.oDSOpportunityProductList.Tables("Rules").Rows
                    If oDataRow("Column2") = ProductListKey Then oDataRow("isEnabled") = lFlagValueTemp
                Next
                ' The file is the store of record: it is saved first, and the rebind below reloads
                ' from it.
                Me.oDSOpportunityProductList.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityProductList, System.Data.XmlWriteMode.WriteSchema)

                ' Rebinding rebuilds the wrapper list from the saved file so the checkboxes and
                ' colours reflect the new state.
                Me.BindProductList(Me.PreferencesOLP.xmlFileNameOpportunityProductList)
                ' set the background color in the grid
                Me.GridEX_ProductList_BackgroundColorizer()

                ' Update
                If Not System.Windows.Forms.Control.ModifierKeys = Keys.Control And Not System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then
                    ' Runs unless exactly Ctrl alone or exactly Shift alone is held. With
                    ' Ctrl+Shift together, ModifierKeys equals neither value, so the refresh still
                    ' runs.
                    Me.RefreshOpportunityListPlus()
                Else
                    ' While Ctrl or Shift is held the refresh is deferred and only flagged, so
                    ' several boxes can be ticked before one refresh.
                    Me.NeedToRefreshAfterSelectingMultiples = True
                End If


            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_ProductList_CellValueChanged : ")
        End Try

    End Sub

    Private Sub GridEX_ProductList_FormattingRow(ByVal sender As Object, ByVal e As Global.Janus.Windows.GridEX.RowLoadEventArgs)
    End Sub

    ''' <summary>
    ''' Sets each row's checkbox from its bound item's Enabled as the grid loads it; only rows of
    ''' RowType 0 are touched.
    ''' </summary>
    Private Sub GridEX_ProductList_LoadingRow(ByVal sender As Object, ByVal e As Global.Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXProductList.LoadingRow
        Try
            If e.Row.RowType = 0 Then e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
        Catch ex As Exception
            LogError.Write(ex, "GridEX_ProductList_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the product rules from the given file, wraps each row for the grid, sorts, binds and
    ''' recolours. Failures are logged with the file name, and the previous binding remains in
    ''' place.
    ''' </summary>
    Public Sub BindProductList(ByVal sProductListFilename As String)
        Try
            Me.LoadXMLFile_OpportunityProductList(sProductListFilename)
            'Now bind the datatable to arraydata structure which is what the grid likes 
            Me.AryOpportuityProductList = New ArrayList
            Dim oDataRow As DataRow
            For Each oDataRow In Me.oDSOpportunityProductList.Tables("Rules").Rows
                ' A row that GridExBase rejects is skipped without logging, so the grid can show
                ' fewer items than the table holds.
                Try
                    Me.AryOpportuityProductList.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(Me.GridEXProductList, oDataRow, 0, "Column2", Nothing))
                Catch ex As Exception
                End Try
            Next

            'Add a sort so we can keep ordering  -- might change the way the rulesets read in the xml file in the future...
            Dim oCompareInfo As System.Globalization.CompareInfo
            ' The invariant culture with StringSort gives the same order on every machine,
            ' whatever the user's locale.
            oCompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo()
            Dim oColumnKeySort As New Gallanex.Common.GridEx.Sorting.ColumnKeySort(oCompareInfo, System.Globalization.CompareOptions.StringSort)
            Me.AryOpportuityProductList.Sort(oColumnKeySort)
            ' Binding to a freshly built ArrayList replaces the grid's previous data source.
            Me.GridEXProductList.SetDataBinding(Me.AryOpportuityProductList, "")
            Me.GridEX_ProductList_BackgroundColorizer()

        Catch ex As Exception
            LogError.Write(ex, "BindProductList : " & sProductListFilename)
        End Try
    End Sub

    ''' <summary>
    ''' Fills oDSOpportunityProductList's "Rules" table from the file, or builds defaults when the
    ''' file is missing. Rows are cleared first because ReadXml merges into existing rows and would
    ''' otherwise duplicate them.
    ''' </summary>
    Public Sub LoadXMLFile_OpportunityProductList(ByVal TableName As String)

        'First remove the old table content
        Me.oDSOpportunityProductList.Tables("Rules").Rows.Clear()
        ' And then load the contents from the XML file
        If System.IO.File.Exists(TableName) Then
            Me.oDSOpportunityProductList.ReadXml(TableName)
        Else
            ' The defaults builder writes the file itself, so the final re-read below can find it.
            LoadXMLFile_OpportunityProductListDefaults(TableName)
        End If

        If Me.oDSOpportunityProductList.Tables("Rules").Rows.Count = 0 Then
        Else
            ' Saves only when rows exist, so an empty table does not overwrite the file. The table
            ' is then cleared and re-read so its rows and row states come from the file.
            Me.oDSOpportunityProductList.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
        End If
        'First remove the old table content
        Me.oDSOpportunityProductList.Tables("Rules").Rows.Clear()
        ' And then load the contents from the XML file
        Me.oDSOpportunityProductList.ReadXml(TableName)

    End Sub


    ''' <summary>
    ''' Rebuilds the product rules from the host's products, keyed by item number or by name
    ''' depending on ProductFilterField, then saves them to TableName and reloads them. Errors are
    ''' logged and end the rebuild early.
    ''' </summary>
    Public Sub LoadXMLFile_OpportunityProductListDefaults(ByVal TableName As String)
        'First remove the old table content
        Try
            Me.oDSOpportunityProductList.Tables("Rules").Rows.Clear()
            Dim bItemExists As Boolean = False
            Dim ProductFilterField As String = PreferencesOLP.GetValue("ProductFilterField")
            ' This will insert any new Product ... based on the name 
            For Each oProduct As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                ' The table was just cleared, so this scan only finds rows added earlier in this
                ' loop; products that share a key collapse into one row.
                bItemExists = False
                ' Matching is case-sensitive on the KEY column; the ItemNumber mode test itself
                ' ignores case.
                For Each oDataRow As DataRow In Me.oDSOpportunityProductList.Tables("Rules").Rows
                    If ProductFilterField.ToUpper = "ItemNumber".ToUpper Then
                        If oDataRow("KEY").ToString = CStr(oProduct.ItemNumber) Then
                            bItemExists = True
                            Exit For
                        End If
                    Else
                        If oDataRow("KEY").ToString = oProduct.Name.ToString Then
                            bItemExists = True
                            Exit For
                        End If
                    End If

                Next
                ' A new rule is enabled by default and uses the same text for its display column
                ' and its key.
                If Not bItemExists Then
                    Dim oDataRow2 As DataRow
                    oDataRow2 = Me.oDSOpportunityProductList.Tables("Rules").NewRow
                    oDataRow2 = Me.oDSOpportunityProductList.Tables("Rules").NewRow
                    oDataRow2("AllowMerge") = True
                    If ProductFilterField.ToUpper = "ItemNumber".ToUpper Then
                        ' A missing value becomes "[empty field]" and an empty one becomes a
                        ' different placeholder, so the rule still has a visible label.
                        oDataRow2("Column2") = IIf(oProduct.ItemNumber Is Nothing, "[empty field]", oProduct.ItemNumber)
                        If oDataRow2("Column2") = String.Empty Then oDataRow2("Column2") = "[empty number]"
                    Else
                        oDataRow2("Column2") = IIf(oProduct.Name Is Nothing, "[empty field]", oProduct.Name)
                        If oDataRow2("Column2") = String.Empty Then oDataRow2("Column2") = "[empty name]"
                    End If
                    ' Key and Column2 stay equal; the checkbox handler matches on Column2 against
                    ' the bound item's key.
                    oDataRow2("Key") = oDataRow2("Column2")
                    oDataRow2("isEnabled") = True
                    Me.oDSOpportunityProductList.Tables("Rules").Rows.Add(oDataRow2)
                End If
            Next

            ' Remove any rules that dont have a menu item anymore.....
            If Me.oDSOpportunityProductList.Tables("Rules").Rows.Count <= 300 Then
                ' Pruning runs only when the table has at most 300 rows. A row is kept only if its
                ' KEY equals some product's current key, so a placeholder key is dropped unless a
                ' product carries that exact text.
                Dim aryProductListRulesForDeletion As New ArrayList
                ' The scan calls GetProducts once per row, so its cost grows with rows times
                ' products.
                For i As Integer = 0 To Me.oDSOpportunityProductList.Tables("Rules").Rows.Count - 1
                    bItemExists = False
                    Dim oDataRow1 As DataRow = Me.oDSOpportunityProductList.Tables("Rules").Rows(i)
                    For Each oProduct As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                        If ProductFilterField.ToUpper = "ItemNumber".ToUpper Then
                            If oDataRow1("KEY").ToString = CStr(oProduct.ItemNumber) Then
                                bItemExists = True
                                Exit For
                            End If
                        Else
                            If oDataRow1("KEY").ToString = oProduct.Name.ToString Then
                                bItemExists = True
                                Exit For
                            End If
                        End If
                    Next
                    ' Rows are gathered first and removed after the loop, because removing inside
                    ' the indexed loop would shift later indexes and skip rows.
                    If Not bItemExists Then
                        aryProductListRulesForDeletion.Add(Me.oDSOpportunityProductList.Tables("Rules").Rows(i))
                    End If
                Next
                For i As Integer = 0 To aryProductListRulesForDeletion.Count - 1
                    Me.oDSOpportunityProductList.Tables("Rules").Rows.Remove(aryProductListRulesForDeletion(i))
                Next
                ' AcceptChanges commits the removals before the table is written and reloaded.
                Me.oDSOpportunityProductList.Tables("Rules").AcceptChanges()
            End If
            ' Written with schema, then cleared and re-read, so the in-memory table matches the
            ' file exactly.
            Me.oDSOpportunityProductList.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
            Me.oDSOpportunityProductList.Tables("Rules").Rows.Clear()
            Me.oDSOpportunityProductList.ReadXml(TableName)
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_OpportunityProductListDefaults")
        End Try
    End Sub

#End Region


#Region " STATUS SHEET CONTROLS "
    ''' <summary>
    ''' Right-click on the status grid sets up the shared menu items for this grid; clicks over
    ''' areas 14 or 4 are ignored.
    ''' </summary>
    Public Sub GridEX_Status_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXStatus.MouseDown
        If e.Button = MouseButtons.Right Then
            ' The hit test uses the status grid with the same coordinates.
            Dim oHT As Janus.Windows.GridEX.GridArea = Me.GridEXStatus.HitTest(e.X, e.Y)
            If oHT = CType(14, Janus.Windows.GridEX.GridArea) OrElse oHT = CType(4, Janus.Windows.GridEX.GridArea) Then
                Exit Sub
            End If
            Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False

            Me.mnuSelectAll.Tag = "GridEX_Status"
            Me.mnuSelectNone.Tag = "GridEX_Status"
            Me.mnuSelectorRefresh.Tag = "GridEX_Status"
            ' The status grid opens ContextMenuDates rather than the product menu.
            Me.ContextMenuDates.Show(Me)
        End If
    End Sub

    Private Sub GridEX_Status_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXStatus.DoubleClick

    End Sub

    ''' <summary>
    ''' Same flow as the product handler, applied to oDSOpportunityStatus and its own XML file.
    ''' Unlike the product grid, no recolouring follows.
    ''' </summary>
    Private Sub GridEX_Status_CellValueChanged(ByVal sender As Object, ByVal e As Global.Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXStatus.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                ' Setup a handler flag
                Dim lFlagValueTemp As Boolean = False
                Dim StatusKey As String
                lFlagValueTemp = Me.GridEXStatus.GetRow.IsChecked

                ' The current row is the toggled one; its bound key is matched against Column2,
                ' which OpportunityStatusAddRow sets to the same text as Key.
                StatusKey = Me.GridEXStatus.GetRow.DataRow.Key
                ' Find the rule set base on the Rule Key 

                Dim oDataRow As DataRow

                For Each oDataRow In Me.oDSOpportunityStatus.Tables("Rules").Rows
                    If oDataRow("Column2") = StatusKey Then
                        oDataRow("isEnabled") = lFlagValueTemp
                    End If
                Next

                ' Saved before rebinding, because BindStatus reloads the table from this file.
                Me.oDSOpportunityStatus.WriteXml(Me.PreferencesOLP.xmlFileNameOpportunityStatus, System.Data.XmlWriteMode.WriteSchema)
                Me.BindStatus(Me.PreferencesOLP.xmlFileNameOpportunityStatus)
                ' Update
                If Not System.Windows.Forms.Control.ModifierKeys = Keys.Control And Not System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then
                    Me.RefreshOpportunityListPlus()
                Else
                    Me.NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Types_CellValueChanged : ")
        End Try
    End Sub

    Private Sub GridEX_Status_FormattingRow(ByVal sender As Object, ByVal e As Global.Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXStatus.FormattingRow
    End Sub

    ''' <summary>
    ''' Copies each data row's Enabled flag into its checkbox as the status grid loads it.
    ''' </summary>
    Private Sub GridEX_Status_LoadingRow(ByVal sender As Object, ByVal e As Global.Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXStatus.LoadingRow
        Try
            If e.Row.RowType = 0 Then e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Types_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads status rules from the file, wraps them for the grid, orders them by SortID and binds
    ''' them. Rows that fail to wrap are skipped without logging.
    ''' </summary>
    Public Sub BindStatus(ByVal StatusFilename As String)
        Try
            Me.LoadXMLFile_OpportunityStatus(StatusFilename)
            'Now bind the datatable to arraydata structure which is what the grid likes 
            Me.AryOpportuityStatus = New ArrayList
            Dim oDataRow As DataRow
            For Each oDataRow In Me.oDSOpportunityStatus.Tables("Rules").Rows
                Try
                    Me.AryOpportuityStatus.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(Me.GridEXStatus, oDataRow, 0, "Column2", Nothing))
                Catch ex As Exception
                End Try
            Next
            ' Sorts the whole list (indexes 0 to Count - 1) by SortID, so statuses appear in slot
            ' order 1–4 rather than file order.
            SortObjectCol(Me.AryOpportuityStatus, 0, Me.AryOpportuityStatus.Count - 1, "SortID")
            Me.GridEXStatus.SetDataBinding(Me.AryOpportuityStatus, "")
        Catch ex As Exception
            LogError.Write(ex, "BindTypes : " & StatusFilename)
        End Try
    End Sub

    ''' <summary>
    ''' Same read-or-default, write and re-read cycle as the product loader. The status defaults
    ''' builder does not write the file, so the write below is what first creates it.
    ''' </summary>
    Public Sub LoadXMLFile_OpportunityStatus(ByVal TableName As String)

        'First remove the old table content
        Me.oDSOpportunityStatus.Tables("Rules").Rows.Clear()
        ' And then load the contents from the XML file
        If System.IO.File.Exists(TableName) Then
            Me.oDSOpportunityStatus.ReadXml(TableName)
        Else
            LoadXMLFile_OpportunityStatusDefaults()
        End If

        ' An empty table is not saved, which keeps an existing file from being replaced with no
        ' rules.
        If Me.oDSOpportunityStatus.Tables("Rules").Rows.Count = 0 Then
        Else
            Me.oDSOpportunityStatus.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
        End If

        'First remove the old table content
        Me.oDSOpportunityStatus.Tables("Rules").Rows.Clear()
        ' And then load the contents from the XML file
        Me.oDSOpportunityStatus.ReadXml(TableName)

    End Sub

    ''' <summary>
    ''' Builds up to four status rules from the host's preferred status strings, overridden per slot
    ''' by Impact preferences. Errors are logged and leave whatever rows were added before the
    ''' failure.
    ''' </summary>
    Public Sub LoadXMLFile_OpportunityStatusDefaults()
        Dim numStatuses As Integer
        Try
            Me.oDSOpportunityStatus.Tables("Rules").Rows.Clear()
            ' The Impact preferences are read from a folder under the user's Personal (My
            ' Documents) folder; this also replaces PreferencesImpact on the control.
            Dim xmlFileEventTypesDirectory As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Views.OpportunityList\"
            Me.PreferencesImpact = New Gallanex.Common.Classes.Preferences_Impact(xmlFileEventTypesDirectory, xmlFileEventTypesDirectory)

            ' Host indexes 0–3 supply the defaults for slots 1–4 when no override text is stored.
            Dim defaultStatus1 As String = HostFramework.Opportunities.GetPreferredStatusString(0)
            Dim defaultStatus2 As String = HostFramework.Opportunities.GetPreferredStatusString(1)
            Dim defaultStatus3 As String = HostFramework.Opportunities.GetPreferredStatusString(2)
            Dim defaultStatus4 As String = HostFramework.Opportunities.GetPreferredStatusString(3)

            ' A stored count of 1–4 is kept and any other stored number becomes 4. With no stored
            ' count, numStatuses stays 0 and Case Else adds all four rows. A non-numeric value
            ' throws when converted, so no rows are added.
            If Not PreferencesImpact.GetValue("numStatuses") = String.Empty Then
                numStatuses = PreferencesImpact.GetValue("numStatuses")
                If numStatuses > 0 And numStatuses < 5 Then
                Else
                    numStatuses = 4
                End If
            End If
            ' A non-empty txtStatusN replaces the host string for that slot only; empty overrides
            ' keep the host value.
            If Not PreferencesImpact.GetValue("txtStatus1") = String.Empty Then
                defaultStatus1 = PreferencesImpact.GetValue("txtStatus1")
            End If
            If Not PreferencesImpact.GetValue("txtStatus2") = String.Empty Then
                defaultStatus2 = PreferencesImpact.GetValue("txtStatus2")
            End If
            If Not PreferencesImpact.GetValue("txtStatus3") = String.Empty Then
                defaultStatus3 = PreferencesImpact.GetValue("txtStatus3")
            End If
            If Not PreferencesImpact.GetValue("txtStatus4") = String.Empty Then
                defaultStatus4 = PreferencesImpact.GetValue("txtStatus4")
            End If

            ' Example: a stored count of "2" adds two rows with SortIDs 1 and 2; a count of "7" is
            ' clamped to 4 and adds all four.
            Select Case numStatuses
                Case Is < 0
                    OpportunityStatusAddRow(defaultStatus1, 1, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus2, 2, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus3, 3, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus4, 4, Me.oDSOpportunityStatus.Tables("Rules"))
                Case 1
                    OpportunityStatusAddRow(defaultStatus1, 1, Me.oDSOpportunityStatus.Tables("Rules"))
                Case 2
                    OpportunityStatusAddRow(defaultStatus1, 1, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus2, 2, Me.oDSOpportunityStatus.Tables("Rules"))
                Case 3
                    OpportunityStatusAddRow(defaultStatus1, 1, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus2, 2, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus3, 3, Me.oDSOpportunityStatus.Tables("Rules"))
                Case Else
                    OpportunityStatusAddRow(defaultStatus1, 1, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus2, 2, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus3, 3, Me.oDSOpportunityStatus.Tables("Rules"))
                    OpportunityStatusAddRow(defaultStatus4, 4, Me.oDSOpportunityStatus.Tables("Rules"))
            End Select
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_OpportunityStatusDefaults")
        End Try
    End Sub

    ''' <summary>
    ''' Appends one enabled status rule whose Key and Column2 are both the status text.
    ''' </summary>
    Private Sub OpportunityStatusAddRow(ByVal cStatus As String, ByVal cSortID As Integer, ByVal cTable As DataTable)
        Dim oDataRow1 As DataRow
        oDataRow1 = cTable.NewRow
        oDataRow1("Column2") = cStatus
        oDataRow1("isEnabled") = True
        oDataRow1("Key") = cStatus
        ' SortID fixes the display order that BindStatus sorts by.
        oDataRow1("SortID") = cSortID
        cTable.Rows.Add(oDataRow1)
    End Sub

    ''' <summary>
    ''' Despite its name, this handles MouseDown on the date range grid.
    ''' </summary>
    Public Sub GridEX_DateRange_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXDateRange.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim oHT As Janus.Windows.GridEX.GridArea = Me.GridEXDateRange.HitTest(e.X, e.Y)
            If oHT = CType(14, Janus.Windows.GridEX.GridArea) OrElse oHT = CType(4, Janus.Windows.GridEX.GridArea) Then
                Exit Sub
            End If
            ' Select All and Select None are disabled for the date range grid and only Refresh is
            ' offered. The team selector's visibility is left as the previous grid's handler set
            ' it.
            Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

            Me.mnuSelectAll.Tag = "GridEX_DateRange"
            Me.mnuSelectNone.Tag = "GridEX_DateRange"
            Me.mnuSelectorRefresh.Tag = "GridEX_DateRange"
            ' The Tag marks the date range grid as the source of the shared ContextMenuDates.
            Me.ContextMenuDates.Show(Me)
        End If
    End Sub


#End Region


End Class
