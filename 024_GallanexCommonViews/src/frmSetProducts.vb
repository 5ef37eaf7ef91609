' Shows a product picker dialog whose grid is bound to the shared Products table of
' UsrViewOpportunityList.oDSProducts, listing either every product or one numbered product set
' ("bundle"). Set membership is kept in PreferencesOLP as pipe-terminated ID strings under
' "Products.Guids.SetN", with captions under "Products.SetName.SetN" and the active set under
' "Products.SelectedSet". Radio buttons route through SetPrefValue into SetGridExDataBinding,
' which numbers the set's rows in stored order in the Position column and filters out unnumbered
' rows. The add buttons hand IDs back to the caller through GuidString and DialogResult OK.
' Double-click or Enter instead adds a line item at once through Opportunity, GridEx and
' ProductTable, which the caller must set first.
#Region " Imports "
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports System.Linq
Imports System.Collections.Generic
Imports Janus.Windows.GridEX
#End Region

#Region " Form "
Public Class frmSetProducts

#Region " Member Variables and Properties "
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private UsrViewOpportunityList As UsrViewOpportunityList
    ''' <summary>
    ''' Every value read or written through this object is a string, including set numbers and
    ''' window geometry, so numbers pass through CInt/CStr.
    ''' </summary>
    Private PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList

    ''' <summary>
    ''' Opportunity, GridEx and ProductTable are only passed on to LineItemAdd from the double-click
    ''' and Enter handlers.
    ''' </summary>
    Private _Opportunity As Act.Framework.Opportunities.Opportunity
    Private _GridEx As Janus.Windows.GridEX.GridEX
    Private _ProductTable As DataTable
    ''' <summary>
    ''' Result for the caller after an OK close: product IDs each followed by "|", e.g. two rows
    ''' give "id1|id2|".
    ''' </summary>
    Private _GuidString As String = String.Empty
    ''' <summary>
    ''' First value written into the Position column; with 100, a three-product set is numbered 100,
    ''' 101, 102.
    ''' </summary>
    Private _PositionStartingNumber As Integer = 0
    ''' <summary>
    ''' 0 means show all products; any other value picks the preference keys, e.g. 3 reads
    ''' "Products.Guids.Set3" and "Products.SetName.Set3".
    ''' </summary>
    Private _CurrentSetNumber As Integer = 0

    Friend Property Opportunity() As Act.Framework.Opportunities.Opportunity
        Get
            Return _Opportunity
        End Get
        Set(ByVal value As Act.Framework.Opportunities.Opportunity)
            _Opportunity = value
        End Set
    End Property

    Public Property ProductTable() As DataTable
        Get
            Return _ProductTable
        End Get
        Set(ByVal value As DataTable)
            _ProductTable = value
        End Set
    End Property

    Public Property GridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _GridEx
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _GridEx = value
        End Set
    End Property

    Public Property GuidString() As String
        Get
            Return _GuidString
        End Get
        Set(ByVal value As String)
            _GuidString = value
        End Set
    End Property

    Public Property CurrentSetNumber() As Integer
        Get
            Return _CurrentSetNumber
        End Get
        Set(ByVal value As Integer)
            _CurrentSetNumber = value
        End Set
    End Property
#End Region

#Region " New "
    ''' <summary>
    ''' Dependencies are stored before InitializeComponent, and the layout step comes after it
    ''' because it needs GridEXSingle to exist.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                        ByVal HostFramework As Act.Framework.ActFramework, _
                        ByVal UsrViewOpportunityList As UsrViewOpportunityList, _
                        ByVal PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList, _
                        ByVal PositionStartingNumber As Integer)

        _PositionStartingNumber = PositionStartingNumber
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewOpportunityList = UsrViewOpportunityList
        Me.PreferencesOLP = PreferencesOLP
        InitializeComponent()

        ' Apply the layout before the grid is used
        Try
            ' If a saved layout file exists it is loaded, with the factory layout path passed too.
            ' Otherwise the designer layout is saved, so the file exists on the next open.
            Dim sLayoutFileName As String = Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutSetProducts
            If System.IO.File.Exists(sLayoutFileName) Then
                Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts( _
                                                        Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutSetProducts, _
                                                        Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutSetProductsFactory, _
                                                        Me.GridEXSingle, _
                                                        Me.HostFramework, _
                                                        String.Empty, _
                                                        Gallanex.Common.Classes.ACTData.ACTTableName.Products, _
                                                        Nothing)

            Else
                Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(sLayoutFileName, Me.GridEXSingle)
            End If
            ' Sets the filter row background to pale yellow (255, 255, 192) after the layout step.
            ' Any failure in this block is swallowed and leaves the designer layout in place.
            GridEXSingle.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Catch ex As Exception

        End Try
    End Sub


#End Region

#Region " Form Events "

    Public Sub me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Writes the grid layout to the same file the constructor loads, so column changes made in
        ' this session come back next time.
        Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutSetProducts, Me.GridEXSingle)
    End Sub

    ''' <summary>
    ''' Restores the active set, the radio captions and the window geometry. The grid is bound
    ''' explicitly even though checking a radio can also lead to SetPrefValue and a rebind.
    ''' </summary>
    Private Sub frmLineItems_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load

        ' CurrentSetNumber is assigned before the radio is checked, so any binding triggered by
        ' the check already uses the right set.
        CurrentSetNumber = CInt(PreferencesOLP.GetValue("Products.SelectedSet"))
        ' A stored value outside "0" to "10" checks no radio, but CurrentSetNumber still holds
        ' that number.
        Select Case PreferencesOLP.GetValue("Products.SelectedSet")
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
        End Select
        SetGridExDataBinding()
        SetSetNames()

        'Set form size and position from registry
        Try
            ' Geometry is restored only if an X was ever saved. A maximized flag wins over bounds,
            ' and bounds apply only when both X and Y are above 0, so a window saved at X=0 keeps
            ' its default position.
            If PreferencesOLP.GetValue(Me.Name & ".X") <> String.Empty Then
                If PreferencesOLP.GetValue(Me.Name & ".Maximized") = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    If CInt(PreferencesOLP.GetValue(Me.Name & ".X")) > 0 And CInt(PreferencesOLP.GetValue(Me.Name & ".Y")) > 0 Then
                        Me.DesktopBounds = New Rectangle(CInt(PreferencesOLP.GetValue(Me.Name & ".X")), _
                                                        CInt(PreferencesOLP.GetValue(Me.Name & ".Y")), _
                                                        CInt(PreferencesOLP.GetValue(Me.Name & ".Width")), _
                                                        CInt(PreferencesOLP.GetValue(Me.Name & ".Height")))
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Both this handler and me_FormClosing run on close. When maximized, the saved bounds are the
    ''' maximized ones, but Load ignores them because the flag is "TRUE".
    ''' </summary>
    Private Sub frmLineItems_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles MyBase.Closing

        ' Save the form parameters to the registry
        Try
            PreferencesOLP.SetValue(Me.Name & ".X", CStr(Me.Location.X))
            PreferencesOLP.SetValue(Me.Name & ".Y", CStr(Me.Location.Y))
            PreferencesOLP.SetValue(Me.Name & ".Width", CStr(Me.Size.Width))
            PreferencesOLP.SetValue(Me.Name & ".Height", CStr(Me.Size.Height))
            PreferencesOLP.SetValue(Me.Name & ".Maximized", CStr(IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE")))
        Catch ex As Exception

        End Try


    End Sub
#End Region

#Region " GridEX Single Events "

    ''' <summary>
    ''' Builds GuidString from every highlighted grid row, not from checked rows. Setting
    ''' DialogResult ends the modal dialog once the handler returns.
    ''' </summary>
    Private Sub uiBtnAddSingle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAddSingle.Click
        Try
            GuidString = String.Empty
            For Each Item As Janus.Windows.GridEX.GridEXSelectedItem In GridEXSingle.SelectedItems
                GuidString = GuidString & Item.GetRow.DataRow.Item("ID").ToString & "|"
            Next
            DialogResult = Windows.Forms.DialogResult.OK
            ' Resets the active set to show-all, so the next open starts with the full product
            ' list.
            PreferencesOLP.SetValue("Products.SelectedSet", "0")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnAddSingle_Click")
        End Try
    End Sub

#End Region

#Region " GridEX Set Events "

    ''' <summary>
    ''' Returns the current set's stored ID string unchanged, whatever rows are highlighted. The
    ''' button is disabled while CurrentSetNumber is 0.
    ''' </summary>
    Private Sub uiBtnAddSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAddSet.Click
        Try
            GuidString = PreferencesOLP.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString)
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnAddSingle_Click")
        End Try
    End Sub

    Private Sub uibtnBuildSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnBuildSet.Click
        OpenSetBuilder()
    End Sub

    ''' <summary>
    ''' Fills frmSetBuilder with products outside the current set in the available list and the
    ''' set's members in the selected list. On OK it saves the new name and IDs under the current
    ''' set number, then refreshes captions and the grid.
    ''' </summary>
    Private Sub OpenSetBuilder()
        Using frmB As New frmSetBuilder
            Dim strGuids As String
            Dim nDefaultPos As Integer
            Dim colDefault As Collection
            '
            ' Fill the Available List
            frmB.txtSetName.Text = PreferencesOLP.GetValue("Products.SetName.Set" & CurrentSetNumber.ToString)
            strGuids = PreferencesOLP.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString)
            '
            For Each dr As DataRow In UsrViewOpportunityList.oDSProducts.Tables("Products").Rows
                ' Membership is tested by a text search of the stored ID string through
                ' IsRowSelected.
                If Not IsRowSelected("Products.Guids.Set" & CurrentSetNumber.ToString, dr.Item("ID")) Then
                    frmB.lbAvail.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(dr, dr.Item("Name")))
                End If
            Next
            ' Only the available list is sorted; the selected list keeps the stored set order.
            frmB.lbAvail.Sorted = True
            '
            ' populate the selection list
            nDefaultPos = 1
            ' Outer loop over stored IDs and inner loop over table rows keep the set's order. A
            ' stored ID with no matching row, or an empty section, adds nothing.
            colDefault = Gallanex.Common.Utilities.Strings.SplitDelimitedLine(PreferencesOLP.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString), "|", """")
            For Each strGuid As Gallanex.Common.Utilities.MySection In colDefault
                For Each dr As DataRow In UsrViewOpportunityList.oDSProducts.Tables("Products").Rows
                    If dr.Item("ID").ToString = strGuid.Section Then
                        frmB.lbSelected.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(dr, dr.Item("Name")))
                    End If
                Next
            Next
            '
            frmB.lbAvail.DisplayMember = "Name"
            frmB.lbSelected.DisplayMember = "Name"
            '
            If frmB.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The name is trimmed before saving, so a blank name gives an empty radio caption.
                PreferencesOLP.SetValue("Products.SetName.Set" & CurrentSetNumber.ToString, frmB.txtSetName.Text.ToString.Trim)
                PreferencesOLP.SetValue("Products.Guids.Set" & CurrentSetNumber.ToString, frmB.GetGuidString)
                ' Captions are refreshed first so the renamed set shows. The rebind then renumbers
                ' Position values and reapplies the filter for the new membership.
                SetSetNames()
                SetGridExDataBinding()
            End If
        End Using
    End Sub
#End Region

#Region " Grid Events "
    ' 
    ' Context Menu stuff
    '
    Private Sub GridEXSingle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXSingle.MouseDown
        Try
            ' Right-click shows the context menu, with the Filter item's check matching whether
            ' the automatic filter row is on.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                UiCommandManager1.SetContextMenu(GridEXSingle, UiContextMenu1)
                If GridEXSingle.FilterMode = FilterMode.Automatic Then
                    mnu_Filter.Checked = Janus.Windows.UI.InheritableBoolean.True
                Else
                    mnu_Filter.Checked = Janus.Windows.UI.InheritableBoolean.False
                End If
                Me.UiContextMenu1.Show(Me)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXSingle_MouseDown")
        End Try
    End Sub

    Private Sub mnu_Customize_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnu_Customize.Click
        Try
            ' Saves the layout only when the column chooser is not cancelled, but refetches the
            ' grid either way.
            Using frm As New frmSelectColumnsProducts(HostApplication, HostFramework, UsrViewOpportunityList, PreferencesOLP)
                If frm.ShowDialog(GridEXSingle) <> Windows.Forms.DialogResult.Cancel Then
                    Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameBaseLayoutSetProducts, GridEXSingle)
                End If
            End Using
            GridEXSingle.Refetch()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnuCustomizeColumns_Click")
        End Try
    End Sub

    Private Sub mnu_Filter_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnu_Filter.Click
        ' Toggles the grid between an automatic filter row and no filtering.
        If GridEXSingle.FilterMode = FilterMode.Automatic Then
            GridEXSingle.FilterMode = FilterMode.None
        Else
            GridEXSingle.FilterMode = FilterMode.Automatic
        End If
    End Sub

#End Region

#Region " Procedures "

    ''' <summary>
    ''' Show-all mode clears the filter, sorts by Name and binds the full table. Set mode numbers
    ''' the set's rows in stored order, sorts by Position and shows only rows with a Position.
    ''' Example: start 1 and "B|A|" give B=1, A=2, and every other row is hidden.
    ''' </summary>
    Private Sub SetGridExDataBinding()
        '
        ' This routine takes the all the data from PrefUser.Products.ProductSetX into the
        ' Dthe appropriate data table
        '
        Try
            '
            ' Abort if the framework is gone
            '
            If HostFramework Is Nothing Then
                ' Leaves the grid untouched when no framework is available.
                Exit Sub
            End If
            '
            If CurrentSetNumber = 0 Then
                '
                ' If user wants to show all, then clear all set values fromt eh datatable
                '
                uiBtnAddSet.Enabled = False

                ' Drops any set filter left from an earlier set so every row is visible again.
                If Not GridEXSingle.RootTable.FilterCondition Is Nothing Then
                    GridEXSingle.RootTable.FilterCondition = Nothing
                End If
                'Remove all sorts 
                GridEXSingle.RootTable.SortKeys.Clear()
                'Add the Column Sort
                GridEXSingle.RootTable.SortKeys.Add(GridEXSingle.RootTable.Columns("Name"), Janus.Windows.GridEX.SortOrder.Ascending)

                GridEXSingle.SetDataBinding(UsrViewOpportunityList.oDSProducts.Tables("Products"), "")
            Else
                '
                ' so we want to show a given set of items
                '
                uiBtnAddSet.Enabled = True
                '
                ' reset all 'Position' values to null
                '
                For Each dr As DataRow In UsrViewOpportunityList.oDSProducts.Tables("Products").Rows
                    ' The Products table is shared, so Position values from a previous set would
                    ' otherwise survive and keep its rows visible.
                    dr("Position") = DBNull.Value
                Next
                '
                '
                Dim nPosition As Integer = _PositionStartingNumber
                Dim colSetProducts As Collection = Gallanex.Common.Utilities.Strings.SplitDelimitedLine(PreferencesOLP.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString), "|", """")
                '
                For Each strGuid As Gallanex.Common.Utilities.MySection In colSetProducts
                    '
                    ' Locate the product record rowand assign a 'position' value, so we have something to sort on
                    '
                    For Each dr As DataRow In UsrViewOpportunityList.oDSProducts.Tables("Products").Rows
                        ' A product listed twice keeps the later number, and both occurrences use
                        ' up a number: "A|B|A|" from 1 gives B=2, A=3.
                        If dr.Item("ID").ToString = strGuid.Section Then
                            dr("Position") = nPosition
                            nPosition = nPosition + 1
                        End If
                    Next
                Next
                '
                ' Alter the GRidEX to show Set Columns and Sort on POsiiton
                '
                'Remove all sorts 
                GridEXSingle.RootTable.SortKeys.Clear()
                'Add the Column Sort
                GridEXSingle.RootTable.SortKeys.Add(GridEXSingle.RootTable.Columns("Position"), Janus.Windows.GridEX.SortOrder.Ascending)
                '
                GridEXSingle.SetDataBinding(UsrViewOpportunityList.oDSProducts.Tables("Products"), "")

                '
                Dim oFilterCondition As New Janus.Windows.GridEX.GridEXFilterCondition
                '                                
                Dim oFilterConditionA As New Janus.Windows.GridEX.GridEXFilterCondition

                ' One NotIsNull condition on Position is wrapped in an outer condition and
                ' replaces any previous filter, so only numbered rows remain.
                oFilterConditionA = New Janus.Windows.GridEX.GridEXFilterCondition(GridEXSingle.RootTable.Columns("Position"), ConditionOperator.NotIsNull, Nothing)
                oFilterCondition.AddCondition(oFilterConditionA)

                GridEXSingle.RootTable.FilterCondition = oFilterCondition
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetGridExDataBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Checking or unchecking a row in the selector column adds or removes that product in the
    ''' current set's stored string. While CurrentSetNumber is 0 the key written is
    ''' "Products.Guids.Set0".
    ''' </summary>
    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
            Handles GridEXSingle.CellValueChanged
        Try
            '
            ' Updates the PreferenceUser.Products.ProductExclusions entry in response to the changing of
            ' the value in te grid.
            '
            Dim bAdd As Boolean
            Dim ID As Guid
            Dim sProductGuids As String
            '
            If e.Column.ActAsSelector Then
                bAdd = False
                ' The row's new check state decides between adding and removing.
                bAdd = GridEXSingle.GetRow.IsChecked
                '
                ID = GridEXSingle.GetRow().DataRow.Row("ID")
                sProductGuids = PreferencesOLP.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString)
                '
                If bAdd Then
                    '
                    ' user is adding this row, so see if its already in the list, anfd add it if it isn't
                    '
                    If sProductGuids.IndexOf(ID.ToString & "|") = -1 Then
                        ' Appends only when "ID|" is not already present, e.g. "a|" plus b gives
                        ' "a|b|".
                        sProductGuids = sProductGuids & ID.ToString & "|"
                    Else
                        '
                        ' do nothing, its already in the list
                        '
                    End If
                Else
                    '
                    ' user is removing the item from the list, so see if its in the list and remove it if it is
                    '
                    sProductGuids = sProductGuids.Replace(ID.ToString & "|", String.Empty)
                End If
                '
                ' Save the preference.
                '
                PreferencesOLP.SetValue("Products.Guids.Set" & CurrentSetNumber.ToString, sProductGuids)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX1_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX1_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) _
            Handles GridEXSingle.LoadingRow

        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX1_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' True when the GUID text appears anywhere in the stored preference string; an empty
    ''' preference gives False.
    ''' </summary>
    Private Function IsRowSelected(ByVal sPrefValue As String, ByVal Guid As Guid) As Boolean
        '
        'Check whether a given GUID is already in the selectedProduct as defined in 
        'the pref.user.products.selectedproducts (the prefvalue) Value (1-n)
        '
        Return (PreferencesOLP.GetValue(sPrefValue).ToString.ToString.IndexOf(Guid.ToString) <> -1)
    End Function

    Private Sub GridEXSingle_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles GridEXSingle.SelectionChanged
        Try
            ' The add button is disabled with nothing selected, and its caption shows the count
            ' once two or more rows are selected, e.g. "Add Items [3]".
            Select Case GridEXSingle.SelectedItems.Count
                Case 0
                    uiBtnAddSingle.Text = "Add Item"
                    uiBtnAddSingle.Enabled = False
                Case 1
                    uiBtnAddSingle.Text = "Add Item"
                    uiBtnAddSingle.Enabled = True
                Case Else
                    uiBtnAddSingle.Text = "Add Items [" & GridEXSingle.SelectedItems.Count.ToString & "]"
                    uiBtnAddSingle.Enabled = True
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEXSingle_SelectionChanged")
        End Try
    End Sub

    Private Sub GridEXSingle_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles GridEXSingle.DoubleClick

        ' Adds the clicked product as a line item straight away and leaves the dialog open.
        ' Header, filter and group rows are ignored because only Record rows pass.
        If GridEXSingle.GetRow() IsNot Nothing AndAlso GridEXSingle.GetRow().RowType = RowType.Record Then
            Gallanex.Common.Classes.Opportunities.LineItemAdd(Me.HostFramework, GridEXSingle.GetRow().DataRow.item("ID").ToString(), Me.Opportunity, Me.GridEx, Me.ProductTable)
        End If

    End Sub


    Private Sub GridEXSixxxngle_DoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                    Handles GridEXSingle.KeyPress
        ' Enter (character code 13, equal to Keys.Enter) on a record row does the same as a
        ' double-click.
        If Asc(e.KeyChar) = Keys.Enter AndAlso GridEXSingle.GetRow() IsNot Nothing AndAlso GridEXSingle.GetRow().RowType = RowType.Record Then
            Gallanex.Common.Classes.Opportunities.LineItemAdd(Me.HostFramework, GridEXSingle.GetRow().DataRow.item("ID").ToString(), Me.Opportunity, Me.GridEx, Me.ProductTable)
        End If

    End Sub

    ''' <summary>
    ''' Captions for sets 1 to 10 come straight from the stored names; an unnamed set shows an empty
    ''' caption.
    ''' </summary>
    Private Sub SetSetNames()
        uiRadSet1.Text = PreferencesOLP.GetValue("Products.SetName.Set1")
        uiRadSet2.Text = PreferencesOLP.GetValue("Products.SetName.Set2")
        uiRadSet3.Text = PreferencesOLP.GetValue("Products.SetName.Set3")
        uiRadSet4.Text = PreferencesOLP.GetValue("Products.SetName.Set4")
        uiRadSet5.Text = PreferencesOLP.GetValue("Products.SetName.Set5")
        uiRadSet6.Text = PreferencesOLP.GetValue("Products.SetName.Set6")
        uiRadSet7.Text = PreferencesOLP.GetValue("Products.SetName.Set7")
        uiRadSet8.Text = PreferencesOLP.GetValue("Products.SetName.Set8")
        uiRadSet9.Text = PreferencesOLP.GetValue("Products.SetName.Set9")
        uiRadSet10.Text = PreferencesOLP.GetValue("Products.SetName.Set10")
    End Sub

    ''' <summary>
    ''' Saves the chosen set as the active one and clears leftover checkmarks before rebinding. If
    ''' the set is empty, it offers the builder, and rebinds even if the builder is cancelled, which
    ''' shows an empty grid.
    ''' </summary>
    Private Sub SetPrefValue(ByVal nSetNumber As Integer)
        Dim sMsg As String
        '
        PreferencesOLP.SetValue("Products.SelectedSet", nSetNumber.ToString)
        CurrentSetNumber = nSetNumber
        ClearAllChecked()
        '
        ' Set Edit button state
        '
        uibtnBuildSet.Enabled = True
        '
        ' if the current Set is empty, ask user if they want to add items now
        '
        If PreferencesOLP.GetValue("Products.Guids.Set" & CurrentSetNumber.ToString) = String.Empty Then
            sMsg = "This bundle is empty. Do you want to add items to this bundle now?"
            If MessageBox.Show(sMsg, "Impact - Opportunity Plus", MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) _
                                                    = Windows.Forms.DialogResult.Yes Then
                OpenSetBuilder()
            End If
        End If
        '
        ' update the GridExDataBindintg
        '
        SetGridExDataBinding()
    End Sub

    Private Sub ClearAllChecked()
        '
        ' no specificroutine to remove all chghecked rows, so need to dio through GridRow collection and
        ' cvhec if rows are checked, and amk them ot all ischecked.
        '
        Dim Rows() As Janus.Windows.GridEX.GridEXRow
        ' Janus offers no uncheck-all call, so each checked row returned by GetCheckedRows is
        ' unchecked one by one.
        Rows = GridEXSingle.GetCheckedRows
        If Rows.Length <> 0 Then
            For Each r As Janus.Windows.GridEX.GridEXRow In Rows
                r.IsChecked = False
            Next
        End If
    End Sub


    Private Sub uiRadShowAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadShowAll.CheckedChanged
        ' Show-all disables the builder and rebinds without writing "Products.SelectedSet"; only
        ' the single-add button resets that preference to "0".
        If uiRadShowAll.Checked Then
            uibtnBuildSet.Enabled = False
            CurrentSetNumber = 0
            SetGridExDataBinding()
        End If
    End Sub

    Private Sub uiRadSet1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRadSet1.CheckedChanged
        ' CheckedChanged also fires when a radio is unchecked, so only the radio becoming checked
        ' switches sets.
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

    ''' <summary>
    ''' Sets 11 to 20 follow the same pattern, using keys up to "Products.Guids.Set20".
    ''' </summary>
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

End Class
#End Region
