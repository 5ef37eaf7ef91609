' Shows the master product list in a grid and lets the user pick products from it, either from the
' full list or from one of twenty numbered product sets kept in preferences. Each set is stored as
' a name and a pipe-terminated list of product IDs. Radio buttons choose the set, SetPrefValue
' records the choice, and SetGridExDataBinding rebinds the grid, numbering the set's members in
' stored order and filtering out every other row. Membership changes come from the grid's checkbox
' column or from the set builder dialog, and both rewrite the same preference string. Grid layout
' and window placement are loaded when the form opens and saved when it closes, and the selection
' properties expose the chosen rows afterwards.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Act.UI
Imports Act.Framework
Public Class frmSetProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostApplication As ActApplication
    ''' <summary>
    ''' SetGridExDataBinding exits at once when this is Nothing, so the grid is only bound when a
    ''' framework was passed in.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' When Nothing, the form runs in plain pick mode: the builder panel is hidden, the grid allows
    ''' single selection, and the grid is bound to a freshly populated master dataset. Otherwise
    ''' this view's MasterProducts table is bound, and its Position column is rewritten for set
    ''' display.
    ''' </summary>
    Private UsrViewOpportunityList As Gallanex.Common.Views.usrOpportunityProducts
    ''' <summary>
    ''' Supplies every setting the form reads or writes: Products.SelectedSet,
    ''' Products.SetName.SetN, Products.Guids.SetN, window bounds keyed by the form name, and
    ''' PreferenceFolderShared for the grid layout files.
    ''' </summary>
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View
    ''' <summary>
    ''' Opportunity, GridEx and ProductTable are passed together to LineItemAdd when Enter is
    ''' pressed on a grid row.
    ''' </summary>
    Friend Property Opportunity As Act.Framework.Opportunities.Opportunity
    Property ProductTable As DataTable
    Property GridEx As Janus.Windows.GridEX.GridEX
    Private _GuidString As String = String.Empty
    ''' <summary>
    ''' First Position value given to a set member in SetGridExDataBinding; later members count up
    ''' from it in stored order.
    ''' </summary>
    Private _PositionStartingNumber As Integer = 0
    ''' <summary>
    ''' Builds the same pipe-terminated format used by the Products.Guids.SetN preferences, reading
    ''' the ID cell of every row GetRows returns; with no rows it returns an empty string.
    ''' </summary>
    Public ReadOnly Property GuidStringBundled() As String
        Get
            Dim sGuid As String = String.Empty
            Dim row As GridEXRow
            For Each row In GridEXSingle.GetRows
                sGuid = sGuid & row.Cells("ID").Value.ToString & "|"
            Next
            Return sGuid
        End Get
    End Property
    ''' <summary>
    ''' Joins the IDs of the selected rows, each followed by "|"; for example, two selected rows
    ''' with IDs A and B give "A|B|", and no selection gives an empty string.
    ''' </summary>
    Public ReadOnly Property GuidStringSelected() As String
        Get
            Dim sGuid As String = String.Empty
            Dim gridexrow As GridEXSelectedItem
            For Each gridexrow In GridEXSingle.SelectedItems
                ' Reads the ID from the bound DataRow rather than from a grid cell, as
                ' GuidStringBundled does.
                sGuid = sGuid & gridexrow.GetRow.DataRow.Item("ID").ToString & "|"
            Next
            Return sGuid
        End Get
    End Property
    ''' <summary>
    ''' Returns the DataRow behind the first selected item, or Nothing when nothing is selected.
    ''' </summary>
    Public ReadOnly Property RowSelected() As Object
        Get
            If GridEXSingle.SelectedItems.Count > 0 Then
                Return GridEXSingle.SelectedItems(0).GetRow.DataRow
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private _CurrentSetNumber As Integer = 0
    ''' <summary>
    ''' Zero means the full product list; 1 to 20 select the Products.SetName.SetN and
    ''' Products.Guids.SetN keys. It is set on load, by SetPrefValue, and by the Show All radio.
    ''' </summary>
    Public Property CurrentSetNumber() As Integer
        Get
            Return _CurrentSetNumber
        End Get
        Set(ByVal Value As Integer)
            _CurrentSetNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Stores the collaborators before InitializeComponent, then adjusts and styles the
    ''' designer-created grids. Each stage has its own Try so a failure in one still lets the other
    ''' run.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                   ByVal UsrViewOpportunityList As Gallanex.Common.Views.usrOpportunityProducts, _
                   ByVal PreferencesEntity As Gallanex.Common.Classes.Preferences_View, _
                   ByVal PositionStartingNumber As Integer)

        _PositionStartingNumber = PositionStartingNumber
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewOpportunityList = UsrViewOpportunityList
        Me.PreferencesEntity = PreferencesEntity
        _PositionStartingNumber = PositionStartingNumber
        InitializeComponent()

        Try
            ' Pick mode has no product list view to build sets from, so the builder panel is
            ' hidden and only one row can be selected.
            If Me.UsrViewOpportunityList Is Nothing Then
                Me.pnlBuilder.Visible = False
                Me.GridEXSingle.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSetProduct:New")
        End Try

        Try
            Call GridExSetDefaultStyle(Me.GridEXSingle)
            Call GridExSetDefaultStyle(Me.GridEx)
            ' Layouts come from ProductMaster.Layout and ProductMaster.Factory in the shared
            ' preference folder; the same Layout path is written back on closing and after the
            ' column chooser.
            If Not Me.PreferencesEntity Is Nothing Then
                Dim strPathGridEXLayout As String = Me.PreferencesEntity.PreferenceFolderShared & "\" & "ProductMaster.Layout"
                Dim strPathGridEXFactory As String = Me.PreferencesEntity.PreferenceFolderShared & "\" & "ProductMaster.Factory"
                GridExLoadLayouts(strPathGridEXLayout, strPathGridEXFactory, Me.GridEXSingle, Me.HostFramework, Gallanex.Common.GridEx.GridExFunctions.DefaultStyleType.ActiveBlue)
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSetProducts:LoadLayout")
        End Try



    End Sub
    ''' <summary>
    ''' Saves the grid layout to the shared folder so that the next time the form opens, the
    ''' constructor restores it.
    ''' </summary>
    Public Sub me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not Me.PreferencesEntity Is Nothing Then
                Dim strPathGridEXLayout As String = Me.PreferencesEntity.PreferenceFolderShared & "\" & "ProductMaster.Layout"
                Dim strPathGridEXFactory As String = Me.PreferencesEntity.PreferenceFolderShared & "\" & "ProductMaster.Factory"
                GridExSaveLayouts(strPathGridEXLayout, GridEXSingle)
            End If
        Catch ex As Exception
            LogError.Write(ex, "me_FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved set choice, binds the grid and labels the set radios, then restores
    ''' window placement in a separate Try so a placement failure cannot undo the binding.
    ''' </summary>
    Private Sub frmLineItems_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The stored value is text; converting it here lets SetGridExDataBinding build the
            ' right Products.Guids.SetN key before any radio handler runs.
            Me.CurrentSetNumber = CType(PreferencesEntity.GetValue("Products.SelectedSet"), Integer)
            ' Matches the stored text exactly, so a value outside 0 to 20 checks no radio. Setting
            ' Checked can raise the matching CheckedChanged handler below, which runs
            ' SetPrefValue.
            Select Case PreferencesEntity.GetValue("Products.SelectedSet")
                Case "0" : Me.uiRadShowAll.Checked = True
                Case "1" : Me.uiRadSet1.Checked = True
                Case "2" : Me.uiRadSet2.Checked = True
                Case "3" : Me.uiRadSet3.Checked = True
                Case "4" : Me.uiRadSet4.Checked = True
                Case "5" : Me.uiRadSet5.Checked = True
                Case "6" : Me.uiRadSet6.Checked = True
                Case "7" : Me.uiRadSet7.Checked = True
                Case "8" : Me.uiRadSet8.Checked = True
                Case "9" : Me.uiRadSet9.Checked = True
                Case "10" : Me.uiRadSet10.Checked = True
                Case "11" : Me.uiRadSet11.Checked = True
                Case "12" : Me.uiRadSet12.Checked = True
                Case "13" : Me.uiRadSet13.Checked = True
                Case "14" : Me.uiRadSet14.Checked = True
                Case "15" : Me.uiRadSet15.Checked = True
                Case "16" : Me.uiRadSet16.Checked = True
                Case "17" : Me.uiRadSet17.Checked = True
                Case "18" : Me.uiRadSet18.Checked = True
                Case "19" : Me.uiRadSet19.Checked = True
                Case "20" : Me.uiRadSet20.Checked = True
            End Select

            ' Binding runs before the names are read, so the grid reflects the set even if a radio
            ' label fails to load.
            SetGridExDataBinding()
            SetSetNames()
        Catch ex As Exception
            LogError.Write(ex, "frmLineItems_Load")
        End Try
        Try
            ' Placement is only restored when an X value was saved earlier. A saved maximized
            ' state wins over the stored bounds.
            If PreferencesEntity.GetValue(Me.Name & ".X") <> Nothing Then
                If PreferencesEntity.GetValue(Me.Name & ".Maximized") = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf CType(PreferencesEntity.GetValue(Me.Name & ".X"), Integer) > 0 And CType(PreferencesEntity.GetValue(Me.Name & ".Y"), Integer) > 0 Then
                    Me.DesktopBounds = _
                        New Rectangle(CType(PreferencesEntity.GetValue(Me.Name & ".X"), Integer), CType(PreferencesEntity.GetValue(Me.Name & ".Y"), Integer), CType(PreferencesEntity.GetValue(Me.Name & ".Width"), Integer), CType(PreferencesEntity.GetValue(Me.Name & ".Height"), Integer))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes location, size and a TRUE or FALSE maximized flag under keys prefixed by the form
    ''' name; Load compares that flag with the text "TRUE". Any failure is ignored and the form
    ''' still closes.
    ''' </summary>
    Private Sub frmLineItems_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            PreferencesEntity.SetValue(Me.Name & ".X", Me.Location.X)
            PreferencesEntity.SetValue(Me.Name & ".Y", Me.Location.Y)
            PreferencesEntity.SetValue(Me.Name & ".Width", Me.Size.Width)
            PreferencesEntity.SetValue(Me.Name & ".Height", Me.Size.Height)
            PreferencesEntity.SetValue(Me.Name & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception
        End Try
    End Sub


    Private Sub uibtnBuildSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnBuildSet.Click
        OpenSetBuilder()
    End Sub
    ''' <summary>
    ''' Fills the builder dialog with two lists taken from the master product table: products not in
    ''' the current set, and products in the set in their stored order. It saves the result only
    ''' when the dialog returns OK.
    ''' </summary>
    Private Sub OpenSetBuilder()
        Try
            Using BuilderLineItem As New frmSetBuilder
                BuilderLineItem.SetTextName = PreferencesEntity.GetValue("Products.SetName.Set" & CurrentSetNumber.ToString)
                Dim sGuid As String = PreferencesEntity.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString)
                'Load available
                For Each datarow As DataRow In UsrViewOpportunityList.MasterProducts.Tables("Products").Rows
                    ' A product counts as already in the set when its ID text appears anywhere in
                    ' the stored ID string.
                    If Not IsRowSelected("Products.Guids.Set" & CurrentSetNumber.ToString, datarow.Item("ID")) Then
                        BuilderLineItem.lbAvail.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(datarow, CStr(datarow("Name"))))
                    End If
                Next

                ' Only the available list is sorted; the selected list keeps the set's stored
                ' order, which becomes the Position order on display.
                BuilderLineItem.lbAvail.Sorted = True
                'LineItems
                Dim nCount As Integer = 1

                ' Walks the stored IDs in order and adds each matching master row. An ID with no
                ' matching row in the master table adds nothing.
                For Each mySection As Gallanex.Common.Utilities.MySection In Gallanex.Common.Utilities.Strings.SplitDelimitedLine(PreferencesEntity.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString), "|", ControlChars.Quote)
                    For Each datarow As DataRow In UsrViewOpportunityList.MasterProducts.Tables("Products").Rows
                        If datarow.Item("ID").ToString = mySection.Section Then
                            BuilderLineItem.lbSelected.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(datarow, CStr(datarow("Name"))))
                        End If
                    Next
                Next
                BuilderLineItem.lbAvail.DisplayMember = "Name"
                BuilderLineItem.lbSelected.DisplayMember = "Name"
                ' Cancelling leaves both preferences unchanged. After OK, the radio labels and the
                ' grid are refreshed so the new name and membership show at once.
                If BuilderLineItem.ShowDialog() = DialogResult.OK Then
                    Call PreferencesEntity.SetValue("Products.SetName.Set" & CurrentSetNumber.ToString, BuilderLineItem.SetTextName.ToString.Trim)
                    Call PreferencesEntity.SetValue("Products.Guids.Set" & CurrentSetNumber.ToString, BuilderLineItem.GetGuidString)
                    SetSetNames()
                    SetGridExDataBinding()
                End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "OpenSetBuilder")
        End Try
    End Sub

    ''' <summary>
    ''' Only a right click opens the menu, and the Filter item's check mark is synced to the grid's
    ''' current filter mode first.
    ''' </summary>
    Private Sub GridEXSingle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXSingle.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                UiCommandManager1.SetContextMenu(GridEXSingle, UiContextMenu1)
                If GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                    mnu_Filter.Checked = Janus.Windows.UI.InheritableBoolean.True
                Else
                    mnu_Filter.Checked = Janus.Windows.UI.InheritableBoolean.False
                End If

                UiContextMenu1.Show(Me)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXSingle_MouseDown")
        End Try
    End Sub

    Private Sub mnu_Customize_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnu_Customize.Click
    End Sub

    ''' <summary>
    ''' Toggles the grid's filter row between automatic filtering and none; the right-click menu
    ''' reads this mode to show its check mark.
    ''' </summary>
    Private Sub mnu_Filter_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnu_Filter.Click
        Try
            If GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.None
            Else
                GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_Filter_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows either the whole product list sorted by name, or only the current set's products
    ''' sorted by their position in the set. Position is a column of the shared MasterProducts
    ''' table, so this method rewrites it on every call.
    ''' </summary>
    Private Sub SetGridExDataBinding()
        Try
            If HostFramework Is Nothing Then Exit Sub
            ' Set 0, or pick mode with no product list view, shows every product: any previous set
            ' filter is removed and rows sort by Name.
            If Me.CurrentSetNumber = 0 OrElse UsrViewOpportunityList Is Nothing Then
                If Not GridEXSingle.RootTable.FilterCondition Is Nothing Then
                    GridEXSingle.RootTable.FilterCondition = Nothing
                End If

                GridEXSingle.RootTable.SortKeys.Clear()
                GridEXSingle.RootTable.SortKeys.Add(GridEXSingle.RootTable.Columns("Name"), Janus.Windows.GridEX.SortOrder.Ascending)
                ' Pick mode builds and populates its own master dataset from the framework instead
                ' of sharing the list view's table.
                If UsrViewOpportunityList Is Nothing Then
                    Dim DataSet As DataSet
                    DataSet = Gallanex.Common.Classes.Products.MasterProductsDataSet(HostFramework)
                    Call Gallanex.Common.Classes.Products.MasterProductsDataSetPopulate(HostFramework, DataSet)
                    GridEXSingle.SetDataBinding(DataSet.Tables("Products"), "")
                Else
                    GridEXSingle.SetDataBinding(UsrViewOpportunityList.MasterProducts.Tables("Products"), "")
                End If
            Else
                ' Clearing every Position first keeps members of the previously shown set from
                ' surviving the filter below.
                For Each datarow As DataRow In UsrViewOpportunityList.MasterProducts.Tables("Products").Rows
                    datarow.Item("Position") = DBNull.Value
                Next

                ' For example, with a starting number of 1 and a stored string "B|A|", row B gets
                ' Position 1, row A gets Position 2, and all other rows stay null.
                Dim nCount As Integer = Me._PositionStartingNumber

                For Each mySection As Gallanex.Common.Utilities.MySection In Gallanex.Common.Utilities.Strings.SplitDelimitedLine(PreferencesEntity.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString), "|", ControlChars.Quote)
                    For Each datarow As DataRow In UsrViewOpportunityList.MasterProducts.Tables("Products").Rows
                        ' An ID listed twice is numbered again at its later place, so its earlier
                        ' number is overwritten and the count skips one.
                        If datarow.Item("ID").ToString = mySection.Section Then
                            datarow.Item("Position") = nCount
                            nCount += 1
                        End If
                    Next
                Next
                ' Sorting on Position shows the set in the order the IDs were stored.
                GridEXSingle.RootTable.SortKeys.Clear()
                GridEXSingle.RootTable.SortKeys.Add(GridEXSingle.RootTable.Columns("Position"), Janus.Windows.GridEX.SortOrder.Ascending)

                GridEXSingle.SetDataBinding(UsrViewOpportunityList.MasterProducts.Tables("Products"), "")

                ' The IsNotNull condition on Position hides every product that the loop above did
                ' not number, leaving only the set's members visible.
                Dim usrFilterConditionMain As New Janus.Windows.GridEX.GridEXFilterCondition
                Dim usrFilterCondition1 As New Janus.Windows.GridEX.GridEXFilterCondition
                usrFilterCondition1 = _
                    New Janus.Windows.GridEX.GridEXFilterCondition(GridEXSingle.RootTable.Columns("Position"), Janus.Windows.GridEX.ConditionOperator.IsNotNull, Nothing)
                usrFilterConditionMain.AddCondition(usrFilterCondition1)
                GridEXSingle.RootTable.FilterCondition = usrFilterConditionMain
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetGridExDataBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the checkbox column only, adding or removing the row's product ID in the current
    ''' set's stored string.
    ''' </summary>
    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXSingle.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim bChecked As Boolean = False
                Dim sGuid As System.Guid
                Dim sGuidString As String
                bChecked = GridEXSingle.GetRow.IsChecked
                sGuid = CType(GridEXSingle.GetRow.DataRow.Row("ID"), System.Guid)
                sGuidString = PreferencesEntity.GetValue("Products.Guids.Set" & Me.CurrentSetNumber.ToString)
                If bChecked Then
                    ' For example, with "A|" stored, checking B gives "A|B|". The IndexOf test
                    ' keeps an ID that is already present from being appended twice.
                    If sGuidString.IndexOf(sGuid.ToString & "|") = -1 Then
                        sGuidString = sGuidString & sGuid.ToString & "|"
                    End If
                Else
                    ' Unchecking A in "A|B|" removes "A|" and leaves "B|".
                    sGuidString = sGuidString.Replace(sGuid.ToString & "|", String.Empty)
                End If
                PreferencesEntity.SetValue("Products.Guids.Set" & Me.CurrentSetNumber.ToString, sGuidString)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_CellValueChanged")
        End Try

    End Sub
    Private Sub GridEX1_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXSingle.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LoadingRow")
        End Try

    End Sub
    ''' <summary>
    ''' Returns True when the ID's text occurs anywhere in the named preference value, without
    ''' splitting it on the delimiter.
    ''' </summary>
    Private Function IsRowSelected(ByVal sPrefValue As String, ByVal Guid As System.Guid) As Boolean
        Dim bRow As Boolean = Not (PreferencesEntity.GetValue(sPrefValue).ToString.ToString.IndexOf(Guid.ToString) = -1)
        Return bRow

    End Function
    ''' <summary>
    ''' Relabels the add button from the selection count, for example 3 selected rows give "Add
    ''' selected [3]", and disables it when nothing is selected.
    ''' </summary>
    Private Sub GridEXSingle_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXSingle.SelectionChanged
        Try
            Select Case GridEXSingle.SelectedItems.Count
                Case 0
                    Me.uiBtnAddSingle.Text = "Add Single"
                    Me.uiBtnAddSingle.Enabled = False
                Case 1
                    Me.uiBtnAddSingle.Text = "Add Single"
                    Me.uiBtnAddSingle.Enabled = True
                Case Else
                    Me.uiBtnAddSingle.Text = "Add selected [" & GridEXSingle.SelectedItems.Count.ToString & "]"
                    Me.uiBtnAddSingle.Enabled = True
            End Select
        Catch ex As Exception
            LogError.Write(ex, "GridEXSingle_SelectionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' A double click accepts the dialog with OK, leaving the current selection readable through
    ''' the public properties.
    ''' </summary>
    Private Sub GridEXSingle_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXSingle.DoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Enter key (character code 13) adds the current row's product to Opportunity as a line
    ''' item, and the dialog stays open.
    ''' </summary>
    Private Sub GridEXSixxxngle_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridEXSingle.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Skips the add when there is no current row or the current row has no bound data row.
            If GridEXSingle.GetRow IsNot Nothing AndAlso Not GridEXSingle.GetRow.DataRow Is Nothing Then
                Gallanex.Common.Classes.Opportunities.LineItemAdd(Me.HostFramework, GridEXSingle.GetRow.DataRow.item("ID").ToString, Me.Opportunity, Me.GridEx, Me.ProductTable)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Labels each of the twenty set radios from its Products.SetName.SetN preference.
    ''' </summary>
    Private Sub SetSetNames()
        Try
            Me.uiRadSet1.Text = PreferencesEntity.GetValue("Products.SetName.Set1")
            Me.uiRadSet2.Text = PreferencesEntity.GetValue("Products.SetName.Set2")
            Me.uiRadSet3.Text = PreferencesEntity.GetValue("Products.SetName.Set3")
            Me.uiRadSet4.Text = PreferencesEntity.GetValue("Products.SetName.Set4")
            Me.uiRadSet5.Text = PreferencesEntity.GetValue("Products.SetName.Set5")
            Me.uiRadSet6.Text = PreferencesEntity.GetValue("Products.SetName.Set6")
            Me.uiRadSet7.Text = PreferencesEntity.GetValue("Products.SetName.Set7")
            Me.uiRadSet8.Text = PreferencesEntity.GetValue("Products.SetName.Set8")
            Me.uiRadSet9.Text = PreferencesEntity.GetValue("Products.SetName.Set9")
            Me.uiRadSet10.Text = PreferencesEntity.GetValue("Products.SetName.Set10")
            Me.uiRadSet11.Text = PreferencesEntity.GetValue("Products.SetName.Set11")
            Me.uiRadSet12.Text = PreferencesEntity.GetValue("Products.SetName.Set12")
            Me.uiRadSet13.Text = PreferencesEntity.GetValue("Products.SetName.Set13")
            Me.uiRadSet14.Text = PreferencesEntity.GetValue("Products.SetName.Set14")
            Me.uiRadSet15.Text = PreferencesEntity.GetValue("Products.SetName.Set15")
            Me.uiRadSet16.Text = PreferencesEntity.GetValue("Products.SetName.Set16")
            Me.uiRadSet17.Text = PreferencesEntity.GetValue("Products.SetName.Set17")
            Me.uiRadSet18.Text = PreferencesEntity.GetValue("Products.SetName.Set18")
            Me.uiRadSet19.Text = PreferencesEntity.GetValue("Products.SetName.Set19")
            Me.uiRadSet20.Text = PreferencesEntity.GetValue("Products.SetName.Set20")

        Catch ex As Exception
            LogError.Write(ex, "SetSetNames")
        End Try
    End Sub
    ''' <summary>
    ''' Records the chosen set and makes it current, then clears checkmarks left from the previous
    ''' set. The build button is only enabled for a real set, and the grid is rebound last.
    ''' </summary>
    Private Sub SetPrefValue(ByVal nSetNumber As Integer)
        Try
            PreferencesEntity.SetValue("Products.SelectedSet", nSetNumber.ToString)
            Me.CurrentSetNumber = nSetNumber
            Call ClearAllChecked()
            Me.uibtnBuildSet.Enabled = (nSetNumber <> 0)


            If nSetNumber <> 0 Then
                ' An empty set offers to open the builder. Because this runs before the rebind
                ' below, anything saved in the builder appears when the grid is rebound.
                If PreferencesEntity.GetValue("Products.Guids.Set" & Me.CurrentSetNumber.ToString) = String.Empty Then
                    Dim sMessage As String = "This bundle is empty. Do you want to add items to this bundle now?"
                    If MessageBox.Show(sMessage, "Impact - Opportunity Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                        OpenSetBuilder()
                    End If
                End If
            End If
            SetGridExDataBinding()

        Catch ex As Exception
            LogError.Write(ex, "SetPrefValue")
        End Try
    End Sub
    ''' <summary>
    ''' Unchecks every checked grid row so that checkmarks from the previously shown set do not
    ''' appear against the new one.
    ''' </summary>
    Private Sub ClearAllChecked()
        Try
            Dim rows() As GridEXRow = GridEXSingle.GetCheckedRows
            If rows.Length <> 0 Then
                For Each row As GridEXRow In rows
                    row.IsChecked = False
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "ClearAllChecked")
        End Try
    End Sub
    ''' <summary>
    ''' Show All disables the builder and switches to set 0 through SetPrefValue, which also rebinds
    ''' the grid, before the binding is run once more here.
    ''' </summary>
    Private Sub uiRadShowAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadShowAll.CheckedChanged
        If uiRadShowAll.Checked = True Then
            uibtnBuildSet.Enabled = False

            Me.CurrentSetNumber = 0
            SetPrefValue(0)
            SetGridExDataBinding()
        End If

    End Sub
    ''' <summary>
    ''' Each set radio passes its own number to SetPrefValue; the Checked test ignores the event
    ''' raised when a radio becomes unchecked.
    ''' </summary>
    Private Sub uiRadSet1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet1.CheckedChanged
        If uiRadSet1.Checked = True Then
            SetPrefValue(1)
        End If

    End Sub

    Private Sub uiRadSet2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet2.CheckedChanged
        If uiRadSet2.Checked = True Then
            SetPrefValue(2)
        End If
    End Sub

    Private Sub uiRadSet3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet3.CheckedChanged
        If uiRadSet3.Checked = True Then SetPrefValue(3)

    End Sub

    Private Sub uiRadSet4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet4.CheckedChanged
        If uiRadSet4.Checked = True Then SetPrefValue(4)

    End Sub

    Private Sub uiRadSet5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet5.CheckedChanged
        If uiRadSet5.Checked = True Then SetPrefValue(5)

    End Sub

    Private Sub uiRadSet6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet6.CheckedChanged
        If uiRadSet6.Checked = True Then SetPrefValue(6)

    End Sub

    Private Sub uiRadSet7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet7.CheckedChanged
        If uiRadSet7.Checked = True Then SetPrefValue(7)

    End Sub

    Private Sub uiRadSet8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet8.CheckedChanged
        If uiRadSet8.Checked = True Then SetPrefValue(8)

    End Sub

    Private Sub uiRadSet9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet9.CheckedChanged
        If uiRadSet9.Checked = True Then SetPrefValue(9)

    End Sub

    Private Sub uiRadSet10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet10.CheckedChanged
        If uiRadSet10.Checked = True Then SetPrefValue(10)
    End Sub
    Private Sub uiRadSet11_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet11.CheckedChanged
        If uiRadSet11.Checked = True Then SetPrefValue(11)
    End Sub
    Private Sub uiRadSet12_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet12.CheckedChanged
        If uiRadSet12.Checked = True Then SetPrefValue(12)
    End Sub
    Private Sub uiRadSet13_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet13.CheckedChanged
        If uiRadSet13.Checked = True Then SetPrefValue(13)
    End Sub
    Private Sub uiRadSet14_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet14.CheckedChanged
        If uiRadSet14.Checked = True Then SetPrefValue(14)
    End Sub
    Private Sub uiRadSet15_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet15.CheckedChanged
        If uiRadSet15.Checked = True Then SetPrefValue(15)
    End Sub
    Private Sub uiRadSet16_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet16.CheckedChanged
        If uiRadSet16.Checked = True Then SetPrefValue(16)
    End Sub
    Private Sub uiRadSet17_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet17.CheckedChanged
        If uiRadSet17.Checked = True Then SetPrefValue(17)
    End Sub
    Private Sub uiRadSet18_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet18.CheckedChanged
        If uiRadSet18.Checked = True Then SetPrefValue(18)
    End Sub
    Private Sub uiRadSet19_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet19.CheckedChanged
        If uiRadSet19.Checked = True Then SetPrefValue(19)

    End Sub
    Private Sub uiRadSet20_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRadSet20.CheckedChanged
        If uiRadSet20.Checked = True Then SetPrefValue(20)
    End Sub
    ''' <summary>
    ''' Exposes the grid's SelectedItems collection so the rows chosen in this form can be read
    ''' after it closes.
    ''' </summary>
    Public ReadOnly Property SelectedGridExItems() As GridEXSelectedItemCollection
        Get
            Return GridEXSingle.SelectedItems
        End Get
    End Property

    ''' <summary>
    ''' Opens the column chooser with the grid as its owner. Unless it is cancelled, the resulting
    ''' layout is saved to the shared ProductMaster.Layout file.
    ''' </summary>
    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnColumns.Click
        Try
            Using custom As New frmSelectColumnsProducts(Me.HostApplication, Me.HostFramework, Me.PreferencesEntity)
                If custom.ShowDialog(GridEXSingle) <> DialogResult.Cancel Then
                    Dim strPathGridEXLayout As String = Me.PreferencesEntity.PreferenceFolderShared & "\" & "ProductMaster.Layout"
                    Dim strPathGridEXFactory As String = Me.PreferencesEntity.PreferenceFolderShared & "\" & "ProductMaster.Factory"
                    GridExSaveLayouts(strPathGridEXLayout, GridEXSingle)

                End If
            End Using
            ' The grid is refetched whether or not the column chooser was cancelled.
            GridEXSingle.Refetch()
        Catch ex As Exception
            LogError.Write(ex, "mnuCustomizeColumns_Click")
        End Try

    End Sub
End Class
