' Shows the master product list in a Janus grid and lets the user group products into twenty
' numbered bundles, each kept in the preferences store as a name plus a pipe-delimited list of
' product IDs. Choosing a set's radio button calls SetPrefValue, which saves the choice, may open
' the set builder, and calls SetGridExDataBinding. That binding either shows every product sorted
' by name or numbers the set's rows in stored order and filters out all others. The set builder
' dialog and the grid's selector checkboxes both rewrite the stored ID list. Grid layout, window
' geometry and the open-after-adding option are loaded from and saved to preferences.
#Region " Imports "
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ActGeneral
Imports Gallanex.Common.Classes.Products
Imports Gallanex.Common.Classes.Objects
#End Region

Public Class frmSetProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Member Variables"
    ''' <summary>
    ''' Passed to GridExSaveLayouts whenever the grid layout is saved.
    ''' </summary>
    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Owner of the shared MasterProducts dataset. When Nothing, the form runs standalone: the
    ''' builder panel is hidden, selection is off, and the grid binds to a freshly loaded product
    ''' dataset.
    ''' </summary>
    Private UsrViewOpportunityList As Gallanex.Common.Views.usrOpportunityProducts

    ''' <summary>
    ''' Key/value store that holds every set name ("Products.SetName.SetN"), ID list
    ''' ("Products.Guids.SetN"), the chosen set, window geometry and the shared folder for grid
    ''' layout files.
    ''' </summary>
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View
    Private _Opportunity As Act.Framework.Opportunities.Opportunity
    Private _ProductTable As DataTable
    Private _GuidString As String = String.Empty

    ''' <summary>
    ''' Value given to the first row of the chosen set's Position column; later rows count up from
    ''' it.
    ''' </summary>
    Private _PositionStartingNumber As Integer = 0
    ''' <summary>
    ''' 0 means show all products; 1 to 20 picks the set whose preference keys end in that number.
    ''' </summary>
    Private _CurrentSetNumber As Integer = 0

#End Region

#Region "Properties"
    ''' <summary>
    ''' Passed to Opportunities.LineItemAdd when Enter is pressed in the grid, so the caller must
    ''' set it before the user can add by keyboard.
    ''' </summary>
    Friend Property Opportunity() As Act.Framework.Opportunities.Opportunity
        Get
            Return _Opportunity
        End Get
        Set(ByVal value As Act.Framework.Opportunities.Opportunity)
            _Opportunity = value
        End Set
    End Property

    ''' <summary>
    ''' Handed to Opportunities.LineItemAdd together with the grid on each Enter key press.
    ''' </summary>
    Public Property ProductTable() As DataTable
        Get
            Return _ProductTable
        End Get
        Set(ByVal value As DataTable)
            _ProductTable = value
        End Set
    End Property

    Public ReadOnly Property OpenAfterAdding() As Boolean
        Get
            ' Reads the checkbox live; its state is restored from and saved to the "<form
            ' name>.OpenEdit" preference.
            Return (chkOpenAfterAdding.Checked)
        End Get
    End Property

    ' Return a string (format:guid1|guid2|guid3) indicating the items that are bundled (currently) into a set.
    Public ReadOnly Property GuidStringBundled() As String
        Get
            ' Each ID is followed by "|", so the string ends with a pipe: two rows with IDs a and
            ' b give "a|b|", and an empty grid gives an empty string.
            Dim sReturn As String = String.Empty
            Dim GridRow As Janus.Windows.GridEX.GridEXRow

            ' Goes through the rows returned by GetRows, not the checked or selected ones, so the
            ' result follows what the grid is currently bound and filtered to.
            For Each GridRow In GridEXSingle.GetRows
                sReturn += GridRow.Cells("ID").Value.ToString + "|"
            Next
            Return sReturn
        End Get
    End Property

    ' Return a string ((format:guid1|guid2|guid3) indicating the items that the user selects/highlights.  Whereas the
    '                  GuidStringBundled refers to the ones that are bundled, this property returns the ones that the user
    '                  positions the cursor in, or uses their mouse to press, shift & click, etc.
    Public ReadOnly Property GuidStringSelected() As String
        Get
            ' Same trailing-pipe format as GuidStringBundled, but built only from the selected
            ' items.
            Dim sReturn As String = String.Empty
            Dim GridRow As Janus.Windows.GridEX.GridEXSelectedItem

            For Each GridRow In GridEXSingle.SelectedItems
                ' The ID is read from each item's bound data row, not from a grid cell, so it
                ' works even when no ID column is visible.
                sReturn += GridRow.GetRow.DataRow.Item("ID").ToString + "|"
            Next
            Return sReturn
        End Get
    End Property

    ' Returns the Row.  NEVER use this property if the row contains multivalued fields (e.g. Appointment).
    '                   In that case, the object that you get back will be null.
    Public ReadOnly Property RowSelected() As Object
        Get
            ' Only the first selected item is returned, even when several are selected.
            If GridEXSingle.SelectedItems.Count > 0 Then
                Return GridEXSingle.SelectedItems(0).GetRow.DataRow
            Else
                Return Nothing
            End If
        End Get
    End Property

    ' This is a positive number that indicates which set <1..20> that is currently selected.  A value
    '  of zero indicates that no set is selected and instead  we are to show all let 'em all hang out...
    Public Property CurrentSetNumber() As Integer
        Get
            Return _CurrentSetNumber
        End Get
        Set(ByVal value As Integer)
            _CurrentSetNumber = value
        End Set
    End Property
#End Region

#Region "New/Load"
    ''' <summary>
    ''' Stores the host objects first, then builds the controls. Every setup step after that runs in
    ''' its own Try block, so a failure in one step is logged and the rest still run.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal UsrViewOpportunityList As Gallanex.Common.Views.usrOpportunityProducts, _
    ByVal PreferencesEntity As Gallanex.Common.Classes.Preferences_View, _
     ByVal PositionStartingNumber As Integer, _
    ByVal ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode)

        _PositionStartingNumber = PositionStartingNumber

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewOpportunityList = UsrViewOpportunityList
        Me.PreferencesEntity = PreferencesEntity
        Me.ApplicationMode = ApplicationMode

        _PositionStartingNumber = PositionStartingNumber

        InitializeComponent()

        Try
            ' The reason why I'm doing this is to avoid a conflict regarding row highlighting.
            If Me.UsrViewOpportunityList Is Nothing Then
                ' Standalone mode: with no opportunity list to edit, set building and row
                ' selection are turned off.
                pnlBuilder.Visible = False
                GridEXSingle.SelectionMode = Janus.Windows.GridEX.SelectionMode.None
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSetProduct:New")
        End Try

        Try
            ' Set default style to skin of window.
            Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXSingle)

            ' Load Grid-Ex layout.
            If (Not Me.PreferencesEntity Is Nothing) Then
                ' Layout and factory files live in the shared preference folder under fixed names.
                ' FormClosing and the column chooser save to the same layout path.
                Dim sGridExLayoutFileName As String = PreferencesEntity.PreferenceFolderShared + "\" + "ProductMaster.Layout"
                Dim sGridExFactoryFileName As String = PreferencesEntity.PreferenceFolderShared & "\" & "ProductMaster.Factory"

                Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(sGridExLayoutFileName, sGridExFactoryFileName, GridEXSingle, Me.HostFramework, Gallanex.Common.GridEx.GridExFunctions.DefaultStyleType.Standard)
                ' Load individual preferences
                If PreferencesEntity.GetValue(Me.Name + ".OpenEdit") = "TRUE" Then
                    chkOpenAfterAdding.Checked = True
                End If
            End If

            ' In this particular scenario, we need to edit the help text column.
            Me.GridEXSingle.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.NewRowMessage) = "Enter lookup text on this line, then hit the 'TAB' key"

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSetProducts:LoadLayout")
        End Try

        Try
            ' Items are cleared before DataSource is assigned because a bound ComboBox cannot also
            ' hold added items.
            cboMasterProductTable.Items.Clear()
            cboMasterProductTable.DataSource = CustomSubEntity.GetCustomSubEntities(HostFramework, False, True)
            cboMasterProductTable.DisplayMember = "Displayname"
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSetProducts:LoadLayout")
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Saves the grid layout to the shared file when the form closes, but only if a preferences
    ''' store was supplied.
    ''' </summary>
    Public Sub me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If (Not Me.PreferencesEntity Is Nothing) Then

                Dim sGridExLayoutFileName As String = PreferencesEntity.PreferenceFolderShared + "\" + "ProductMaster.Layout"
                Dim sGridExFactoryFileName As String = PreferencesEntity.PreferenceFolderShared + "\" + "ProductMaster.Factory"

                Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(sGridExLayoutFileName, GridEXSingle, Me.ApplicationMode)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "me_FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the chosen set, then binds the grid and writes the set names onto the radio
    ''' buttons.
    ''' </summary>
    Private Sub frmLineItems_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try
            ' Relies on implicit String-to-Integer conversion. A value that is not numeric throws,
            ' and the Catch then skips the data binding and the set names below.
            Me.CurrentSetNumber = PreferencesEntity.GetValue("Products.SelectedSet")

            ' Since when the window loads, the current set is now set.
            Select Case (PreferencesEntity.GetValue("Products.SelectedSet"))
                Case "0"
                    uiRadShowAll.Checked = True
                Case "1"
                    uiRadSet1.Checked = True
                Case "2"
                    uiRadSet2.Checked = True
                Case "3"
                    uiRadSet3.Checked = True
                Case "4"
                    uiRadSet4.Checked = True
                Case "5"
                    uiRadSet5.Checked = True
                Case "6"
                    uiRadSet6.Checked = True
                Case "7"
                    uiRadSet7.Checked = True
                Case "8"
                    uiRadSet8.Checked = True
                Case "9"
                    uiRadSet9.Checked = True
                Case "10"
                    uiRadSet10.Checked = True
                Case "11"
                    uiRadSet11.Checked = True
                Case "12"
                    uiRadSet12.Checked = True
                Case "13"
                    uiRadSet13.Checked = True
                Case "14"
                    uiRadSet14.Checked = True
                Case "15"
                    uiRadSet15.Checked = True
                Case "16"
                    uiRadSet16.Checked = True
                Case "17"
                    uiRadSet17.Checked = True
                Case "18"
                    uiRadSet18.Checked = True
                Case "19"
                    uiRadSet19.Checked = True
                Case "20"
                    uiRadSet20.Checked = True

            End Select

            'PREFERENCES
            '-path: Products.SelectedSet.Value   = "0" to all "20"
            '-path: Products.Guids.Set1.Value    = 345435|8454354|5324534
            '-path: Products.Guids.Set1.Name     = "Bundle #1"
            '-path: Products.Guids.Set2.Value    = 345435|8454354|5324534
            '-path: Products.Guids.Set2.Name     = "Bundle #2"

            SetGridExDataBinding()
            ' Runs after binding so the radio captions show the stored set names.
            SetSetNames()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmLineItems_Load")
        End Try

        Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves position, size and maximized state under "&lt;form
    ''' name&gt;.X/.Y/.Width/.Height/.Maximized". Errors are ignored here so closing is never
    ''' blocked.
    ''' </summary>
    Private Sub frmLineItems_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            PreferencesEntity.SetValue(Me.Name + ".X", Me.Location.X)
            PreferencesEntity.SetValue(Me.Name + ".Y", Me.Location.Y)
            PreferencesEntity.SetValue(Me.Name + ".Width", Me.Size.Width)
            PreferencesEntity.SetValue(Me.Name + ".Height", Me.Size.Height)
            ' IIf returns Object, so CStr turns the chosen "TRUE"/"FALSE" back into a string.
            PreferencesEntity.SetValue(Me.Name + ".Maximized", CStr(IIf(Me.WindowState = System.Windows.Forms.FormWindowState.Maximized, "TRUE", "FALSE")))
         Catch ex As Exception
         End Try
    End Sub

#Region " Bundle/Set "
    Private Sub uibtnBuildSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnBuildSet.Click
        OpenSetBuilder()

    End Sub

    ''' <summary>
    ''' Fills the builder's two lists from the shared master products. On OK it stores the edited
    ''' name and ID list for the current set, then refreshes the captions and the grid. It needs
    ''' UsrViewOpportunityList; when that is Nothing the first loop throws and the Catch logs it.
    ''' </summary>
    Private Sub OpenSetBuilder()

        Try
            Using SetBuilder As frmSetBuilder = New frmSetBuilder
                SetBuilder.SetTextName = PreferencesEntity.GetValue("Products.SetName.Set" + CurrentSetNumber.ToString)

                ' Populate the set.
                Dim dr As DataRow
                Dim sBooleanGuids As String
                sBooleanGuids = PreferencesEntity.GetValue("Products.Guids.Set" + CurrentSetNumber.ToString)
                For Each dr In UsrViewOpportunityList.MasterProducts.Tables("Products").Rows
                    ' IsRowSelected does a substring search on the stored list, so each product
                    ' lands in exactly one of the two lists: Available if its ID is absent,
                    ' Selected (below) if present.
                    If Not IsRowSelected("Products.Guids.Set" + CurrentSetNumber.ToString, CType(dr("ID"), Guid)) Then
                        SetBuilder.lbAvail.Items.Add(New ObjectNamed(dr, CStr(dr("Name"))))
                    End If
                Next
                ' Available is sorted alphabetically, while Selected keeps the stored order, which
                ' decides the Position numbering.
                SetBuilder.lbAvail.Sorted = True
                Dim nFoundInList As Integer
                nFoundInList = 1

                Dim CollectionGuids As Microsoft.VisualBasic.Collection

                ' The stored list is split on "|" with double quotes as the quoting character.
                ' Each piece is read as a MySection whose Section holds one ID string.
                CollectionGuids = Gallanex.Common.Utilities.Strings.SplitDelimitedLine(PreferencesEntity.GetValue("Products.Guids.Set" + CurrentSetNumber.ToString), "|", """")
                For Each oGuid As Object In CollectionGuids
                    For Each dr In UsrViewOpportunityList.MasterProducts.Tables("Products").Rows
                        ' Each stored ID is matched against every product row. An ID listed twice
                        ' adds the product twice, and an ID with no matching row adds nothing.
                        If dr("ID").ToString = CType(oGuid, MySection).Section Then
                            SetBuilder.lbSelected.Items.Add(New ObjectNamed(dr, CStr(dr("Name"))))
                        End If
                    Next
                Next
                SetBuilder.lbAvail.DisplayMember = "Name"
                SetBuilder.lbSelected.DisplayMember = "Name"

                ' Nothing is saved on Cancel. On OK the name is trimmed and the ID list comes from
                ' the builder's GetGuidString.
                If SetBuilder.ShowDialog = Windows.Forms.DialogResult.OK Then
                    PreferencesEntity.SetValue("Products.SetName.Set" + CurrentSetNumber.ToString, SetBuilder.SetTextName.ToString.Trim)
                    PreferencesEntity.SetValue("Products.Guids.Set" + CurrentSetNumber.ToString, SetBuilder.GetGuidString)
                    SetSetNames()

                    ' Rebinding renumbers Position so the grid shows the new membership and order
                    ' straight away.
                    Me.SetGridExDataBinding()
                End If
            End Using
        Catch ex As Exception
             Gallanex.Common.Utilities.LogError.Write(ex, "OpenSetBuilder")
        End Try

    End Sub
#End Region

#Region "Menu and GridEX Customization"
    ''' <summary>
    ''' Right-clicking attaches the context menu and ticks the Filter item to match the grid's
    ''' current filter mode before showing the menu.
    ''' </summary>
    Private Sub GridEXSingle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXSingle.MouseDown
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Set context menu.
                Me.UiCommandManager1.SetContextMenu(Me.GridEXSingle, Me.UiContextMenu1)

                ' Filter row.
                If Me.GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                    '' Set the context toggle of Filter row.
                    mnu_Filter.Checked = Janus.Windows.UI.InheritableBoolean.True
                Else
                    mnu_Filter.Checked = Janus.Windows.UI.InheritableBoolean.False
                End If

                ' Shows CommandBar Menu
                UiContextMenu1.Show(Me)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXSingle_MouseDown")
        End Try

    End Sub

    Private Sub mnu_Customize_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnu_Customize.Click


    End Sub

    ''' <summary>
    ''' Toggles the grid's automatic filter row. The menu tick is synced on the next right-click,
    ''' not here.
    ''' </summary>
    Private Sub mnu_Filter_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnu_Filter.Click
        Try
            If Me.GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                Me.GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.None
            Else
                Me.GridEXSingle.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
            End If
         Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnu_Filter_Click")
         End Try
    End Sub

#End Region

#Region " Datasource/Databinding"
    ''' <summary>
    ''' Binds the grid for the current set. Set 0, or no opportunity list, shows all products sorted
    ''' by Name with any filter removed. Any other set numbers its member rows and shows only those.
    ''' It returns at once when there is no HostFramework.
    ''' </summary>
    Private Sub SetGridExDataBinding()
        Try
            If HostFramework Is Nothing Then
                Return
            End If
            ' Look at preferences: If Products.SelectedSet is ZERO, then just simply assign the entire master set.
            ' else, look at the guids that composes the set, and order them as per the specified order in this.usrViewOpportunitix.Datatable.
            If Me.CurrentSetNumber = 0 OrElse UsrViewOpportunityList Is Nothing Then
                If Not Me.GridEXSingle.RootTable.FilterCondition Is Nothing Then
                    Me.GridEXSingle.RootTable.FilterCondition = Nothing
                End If
                Me.GridEXSingle.RootTable.SortKeys.Clear()
                Me.GridEXSingle.RootTable.SortKeys.Add(Me.GridEXSingle.RootTable.Columns("Name"), Janus.Windows.GridEX.SortOrder.Ascending)

                If (UsrViewOpportunityList Is Nothing) Then
                    ' Standalone mode builds and fills its own product dataset on every call
                    ' instead of using a shared one.
                    Dim DsMasterTable As DataSet = Products.MasterProductsDataSet(Me.HostFramework)
                    Products.MasterProductsDataSetPopulate(Me.HostFramework, DsMasterTable)
                    GridEXSingle.SetDataBinding(DsMasterTable.Tables("Products"), "")
                Else
                    GridEXSingle.SetDataBinding(UsrViewOpportunityList.MasterProducts.Tables("Products"), "")

                End If

            Else
                ' We need to re-structure columns so that they are in fact sorted as per the individual lineitems.
                Dim dr As DataRow
                ' Every Position is cleared first, so rows left over from a previously shown set
                ' become null and are hidden by the filter below.
                For Each dr In UsrViewOpportunityList.MasterProducts.Tables("Products").Rows
                    dr("Position") = DBNull.Value
                Next
                Dim nSetNum As Integer = _PositionStartingNumber

                Dim CollectionGuids As Microsoft.VisualBasic.Collection
                CollectionGuids = Gallanex.Common.Utilities.Strings.SplitDelimitedLine(PreferencesEntity.GetValue("Products.Guids.Set" + CurrentSetNumber.ToString), "|", """")
                For Each oGuid As Object In CollectionGuids
                    For Each dr In UsrViewOpportunityList.MasterProducts.Tables("Products").Rows
                        ' Numbers rows in stored-list order. With a start of 1 and a stored list
                        ' "B|A|", B gets 1, A gets 2 and all other rows stay null. A repeated ID
                        ' takes the later number, and the counter still moves past the earlier
                        ' one.
                        If dr("ID").ToString = CType(oGuid, MySection).Section Then
                            dr("Position") = nSetNum
                            nSetNum += 1
                        End If
                    Next
                Next
                GridEXSingle.RootTable.SortKeys.Clear()
                ' Sorting by Position makes the grid show the set in stored order instead of by
                ' name.
                GridEXSingle.RootTable.SortKeys.Add(GridEXSingle.RootTable.Columns("Position"), Janus.Windows.GridEX.SortOrder.Ascending)
                GridEXSingle.SetDataBinding(UsrViewOpportunityList.MasterProducts.Tables("Products"), "")

                Dim fltCondGeneral As New Janus.Windows.GridEX.GridEXFilterCondition
                Dim fltCondSpecific As New Janus.Windows.GridEX.GridEXFilterCondition

                ' Only rows that got a Position pass this filter, which is what limits the grid to
                ' the set's members.
                fltCondSpecific = New Janus.Windows.GridEX.GridEXFilterCondition(Me.GridEXSingle.RootTable.Columns("Position"), Janus.Windows.GridEX.ConditionOperator.IsNotNull, Nothing)
                fltCondGeneral.AddCondition(fltCondSpecific)
                Me.GridEXSingle.RootTable.FilterCondition = fltCondGeneral

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetGridExDataBinding")
        End Try

    End Sub
#End Region

#Region "Check"
    ''' <summary>
    ''' When a selector checkbox changes, the row's ID is added to or removed from the current set's
    ''' stored list, so checking rows edits membership without the builder. With set 0 chosen, the
    ''' change goes to the "Products.Guids.Set0" key.
    ''' </summary>
    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXSingle.CellValueChanged

        ' Record the guid(s) to the list
        Try
            If e.Column.ActAsSelector Then
                Dim bIsRowChecked As Boolean = False
                ' Reads the grid's current row, assuming the changed cell belongs to it.
                bIsRowChecked = GridEXSingle.GetRow().IsChecked

                Dim guid As Guid = CType(GridEXSingle.GetRow().DataRow.Row("ID"), Guid)
                Dim sPreferenceSet As String = PreferencesEntity.GetValue("Products.Guids.Set" + CurrentSetNumber.ToString)

                If bIsRowChecked Then
                    ' The search includes the trailing "|", so a check adds the ID at most once.
                    ' Removal with Replace deletes every copy of "ID|".
                    If sPreferenceSet.IndexOf(guid.ToString + "|") = -1 Then
                        ' Add to the list
                        sPreferenceSet += guid.ToString + "|"
                    Else
                        'Already in the list
                    End If
                Else
                    ' Remove from the list
                    sPreferenceSet = sPreferenceSet.Replace(guid.ToString + "|", String.Empty)
                End If

                ' Set the preference.
                PreferencesEntity.SetValue("Products.Guids.Set" + CurrentSetNumber.ToString, sPreferenceSet)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX1_CellValueChanged")
        End Try

    End Sub

    ' Check/not check (visibility) an entire line (if it is part of the selected set.)
    Private Sub GridEX1_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXSingle.LoadingRow

        '  PREFERENCES
        '-path: Products.Guids.Set1 345435|8454354|5324534
        ' Guidstring must contain pipe delimited guids.
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX1_LoadingRow")
        End Try

    End Sub

    ''' <summary>
    ''' True when the ID's text appears anywhere in the stored value. The search does not include
    ''' the "|" delimiter.
    ''' </summary>
    Private Function IsRowSelected(ByVal sPrefValue As String, ByVal Guid As Guid) As Boolean
        If PreferencesEntity.GetValue(sPrefValue).ToString.ToString.IndexOf(Guid.ToString) = -1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Button caption follows the selection count: none disables it, one shows "Add Single", and
    ''' three shows "Add selected [3]".
    ''' </summary>
    Private Sub GridEXSingle_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXSingle.SelectionChanged
        Try
            Select Case GridEXSingle.SelectedItems.Count
                Case 0
                    uiBtnAddSingle.Text = "Add Single"
                    uiBtnAddSingle.Enabled = False

                Case 1
                    uiBtnAddSingle.Text = "Add Single"
                    uiBtnAddSingle.Enabled = True

                Case Else
                    uiBtnAddSingle.Text = "Add selected [" + GridEXSingle.SelectedItems.Count.ToString + "]"
                    uiBtnAddSingle.Enabled = True

            End Select
         Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXSingle_SelectionChanged")
         End Try
    End Sub

    ''' <summary>
    ''' Double-clicking ends the dialog with OK. The caller then reads the selection through
    ''' GuidStringSelected, RowSelected or SelectedGridExItems.
    ''' </summary>
    Private Sub GridEXSingle_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXSingle.DoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ' Tab out and fill in those fields as per Opportunity's line.
    Private Sub GridEXSixxxngle_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridEXSingle.KeyPress
        ' Enter arrives as character code 13, which equals Keys.Enter. The current row's ID string
        ' is passed to Opportunities.LineItemAdd together with Opportunity, the grid and
        ' ProductTable.
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Automatically calculate the fields as per Opportunity's template.
            If Me.GridEXSingle.GetRow IsNot Nothing AndAlso Not Me.GridEXSingle.GetRow.DataRow Is Nothing Then
                Opportunities.LineItemAdd(HostFramework, Me.GridEXSingle.GetRow.DataRow.item("ID").ToString(), Me.Opportunity, GridEXSingle, ProductTable)
            End If
        End If
    End Sub

#End Region

#Region " Set Names"

    ''' <summary>
    ''' Copies each set's stored name onto its radio button. A set with no stored name gets whatever
    ''' GetValue returns for a missing key.
    ''' </summary>
    Private Sub SetSetNames()
        Try
            uiRadSet1.Text = PreferencesEntity.GetValue("Products.SetName.Set1")
            uiRadSet2.Text = PreferencesEntity.GetValue("Products.SetName.Set2")
            uiRadSet3.Text = PreferencesEntity.GetValue("Products.SetName.Set3")
            uiRadSet4.Text = PreferencesEntity.GetValue("Products.SetName.Set4")
            uiRadSet5.Text = PreferencesEntity.GetValue("Products.SetName.Set5")
            uiRadSet6.Text = PreferencesEntity.GetValue("Products.SetName.Set6")
            uiRadSet7.Text = PreferencesEntity.GetValue("Products.SetName.Set7")
            uiRadSet8.Text = PreferencesEntity.GetValue("Products.SetName.Set8")
            uiRadSet9.Text = PreferencesEntity.GetValue("Products.SetName.Set9")
            uiRadSet10.Text = PreferencesEntity.GetValue("Products.SetName.Set10")
            uiRadSet11.Text = PreferencesEntity.GetValue("Products.SetName.Set11")
            uiRadSet12.Text = PreferencesEntity.GetValue("Products.SetName.Set12")
            uiRadSet13.Text = PreferencesEntity.GetValue("Products.SetName.Set13")
            uiRadSet14.Text = PreferencesEntity.GetValue("Products.SetName.Set14")
            uiRadSet15.Text = PreferencesEntity.GetValue("Products.SetName.Set15")
            uiRadSet16.Text = PreferencesEntity.GetValue("Products.SetName.Set16")
            uiRadSet17.Text = PreferencesEntity.GetValue("Products.SetName.Set17")
            uiRadSet18.Text = PreferencesEntity.GetValue("Products.SetName.Set18")
            uiRadSet19.Text = PreferencesEntity.GetValue("Products.SetName.Set19")
            uiRadSet20.Text = PreferencesEntity.GetValue("Products.SetName.Set20")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetSetNames")
        End Try
    End Sub

    ''' <summary>
    ''' Central handler for choosing a set: saves the choice, clears the grid's checkboxes, enables
    ''' Build Set only for sets 1 to 20, offers the builder when the chosen set's stored list is
    ''' empty, and then rebinds.
    ''' </summary>
    Private Sub SetPrefValue(ByVal nSetNumber As Integer)
        Try
            PreferencesEntity.SetValue("Products.SelectedSet", nSetNumber.ToString)
            Me.CurrentSetNumber = nSetNumber

            ' Checks from the previous set are cleared before rebinding so they do not carry over
            ' to rows of the new set.
            ClearAllChecked()
            uibtnBuildSet.Enabled = (nSetNumber <> 0)

            ' Only Fire-up Open SetBuilder event if ur clickin one of the setborns
            If nSetNumber <> 0 Then
                ' Only a stored list that is exactly empty triggers the prompt. Answering Yes
                ' opens the builder before the grid is rebound.
                If PreferencesEntity.GetValue("Products.Guids.Set" + CurrentSetNumber.ToString) = String.Empty Then
                    Dim msg As String = "This bundle is empty. Do you want to add items to this bundle now?"
                    If MessageBox.Show(msg, "I-Opportunity ", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        OpenSetBuilder()
                    End If
                End If
            End If
            Call SetGridExDataBinding()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetPrefValue")
        End Try

    End Sub

    ''' <summary>
    ''' Unchecks every checked row. It returns early when nothing is checked.
    ''' </summary>
    Private Sub ClearAllChecked()
        Try
            Dim Rows As Janus.Windows.GridEX.GridEXRow() = GridEXSingle.GetCheckedRows
            If Rows.Length = 0 Then
                Exit Sub
            End If
            Dim GridRow As Janus.Windows.GridEX.GridEXRow

            For Each GridRow In Rows
                GridRow.IsChecked = False
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ClearAllChecked")
        End Try

    End Sub

#Region " Set Number Events"
    ''' <summary>
    ''' SetPrefValue(0) already stores 0 and rebinds, so CurrentSetNumber and the binding end up the
    ''' same afterwards either way.
    ''' </summary>
    Private Sub uiRadShowAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadShowAll.CheckedChanged
        If uiRadShowAll.Checked Then
            uibtnBuildSet.Enabled = False

            Me.CurrentSetNumber = 0
            SetPrefValue(0)

            SetGridExDataBinding()
        End If
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both on the radio that is unchecked and on the one that is checked. The
    ''' Checked test makes sure only the newly chosen set runs SetPrefValue. Every set radio below
    ''' follows this pattern with its own number.
    ''' </summary>
    Private Sub uiRadSet1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet1.CheckedChanged
        If uiRadSet1.Checked Then
            SetPrefValue(1)
        End If
    End Sub

    Private Sub uiRadSet2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet2.CheckedChanged
        If uiRadSet2.Checked Then
            SetPrefValue(2)
        End If
    End Sub

    Private Sub uiRadSet3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet3.CheckedChanged
        If uiRadSet3.Checked Then
            SetPrefValue(3)
        End If
    End Sub

    Private Sub uiRadSet4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet4.CheckedChanged
        If uiRadSet4.Checked Then
            SetPrefValue(4)
        End If
    End Sub

    Private Sub uiRadSet5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet5.CheckedChanged
        If uiRadSet5.Checked Then
            SetPrefValue(5)
        End If
    End Sub

    Private Sub uiRadSet6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet6.CheckedChanged
        If uiRadSet6.Checked Then
            SetPrefValue(6)
        End If
    End Sub

    Private Sub uiRadSet7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet7.CheckedChanged
        If uiRadSet7.Checked Then
            SetPrefValue(7)
        End If
    End Sub

    Private Sub uiRadSet8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet8.CheckedChanged
        If uiRadSet8.Checked Then
            SetPrefValue(8)
        End If
    End Sub

    Private Sub uiRadSet9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet9.CheckedChanged
        If uiRadSet9.Checked Then
            SetPrefValue(9)
        End If
    End Sub

    Private Sub uiRadSet10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet10.CheckedChanged
        If uiRadSet10.Checked Then
            SetPrefValue(10)
        End If
    End Sub

    Private Sub uiRadSet11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet11.CheckedChanged
        If uiRadSet11.Checked Then
            SetPrefValue(11)
        End If
    End Sub

    Private Sub uiRadSet12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet12.CheckedChanged
        If uiRadSet12.Checked Then
            SetPrefValue(12)
        End If
    End Sub

    Private Sub uiRadSet13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet13.CheckedChanged
        If uiRadSet13.Checked Then
            SetPrefValue(13)
        End If
    End Sub

    Private Sub uiRadSet14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet14.CheckedChanged
        If uiRadSet14.Checked Then
            SetPrefValue(14)
        End If
    End Sub

    Private Sub uiRadSet15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet15.CheckedChanged
        If uiRadSet15.Checked Then
            SetPrefValue(15)
        End If
    End Sub

    Private Sub uiRadSet16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet16.CheckedChanged
        If uiRadSet16.Checked Then
            SetPrefValue(16)
        End If
    End Sub

    Private Sub uiRadSet17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet17.CheckedChanged
        If uiRadSet17.Checked Then
            SetPrefValue(17)
        End If
    End Sub

    Private Sub uiRadSet18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet18.CheckedChanged
        If uiRadSet18.Checked Then
            SetPrefValue(18)
        End If
    End Sub

    Private Sub uiRadSet19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet19.CheckedChanged
        If uiRadSet19.Checked Then
            SetPrefValue(19)
        End If
    End Sub

    Private Sub uiRadSet20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet20.CheckedChanged
        If uiRadSet20.Checked Then
            SetPrefValue(20)
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Returns the grid's live selection collection itself, so its contents follow later selection
    ''' changes.
    ''' </summary>
    Public ReadOnly Property SelectedGridExItems() As Janus.Windows.GridEX.GridEXSelectedItemCollection
        Get
            Return GridEXSingle.SelectedItems
        End Get
    End Property

    ''' <summary>
    ''' Opens the column chooser modally over the grid. Cancel returns straight away, skipping both
    ''' the layout save and the Refetch. Any other result saves the layout to the shared file and
    ''' reloads the grid rows.
    ''' </summary>
    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnColumns.Click
        Try
            Using frm As Gallanex.Common.Views.frmSelectColumnsProducts = New Gallanex.Common.Views.frmSelectColumnsProducts(HostApplication, HostFramework, PreferencesEntity)
                Dim dr As DialogResult = frm.ShowDialog(GridEXSingle)
                If dr = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    Dim sGridExLayoutFileName As String = PreferencesEntity.PreferenceFolderShared + "\" + "ProductMaster.Layout"
                    Dim sGridExFactoryFileName As String = PreferencesEntity.PreferenceFolderShared + "\" + "ProductMaster.Factory"

                    Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(sGridExLayoutFileName, GridEXSingle, Me.ApplicationMode)
                End If
            End Using

            GridEXSingle.Refetch()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnuCustomizeColumns_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Saves the option as "TRUE" or "FALSE" on every change, including when the constructor
    ''' restores it.
    ''' </summary>
    Private Sub chkOpenAfterAdding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOpenAfterAdding.CheckedChanged
        ' Preferences.
        PreferencesEntity.SetValue(Me.Name + ".OpenEdit", CStr(IIf(chkOpenAfterAdding.Checked, "TRUE", "FALSE")))
    End Sub


End Class
