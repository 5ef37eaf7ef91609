' Lets the user choose which grid columns are shown and in what order, for an opportunity grid's
' root table and its first child table. ShowDialog restores the contact, company and group
' checkboxes from preferences. It then calls PopulateLists and PopulateListsChildren, which sort
' every column into an "available" or "visible" ArrayList by its Visible flag, and the Fill
' methods rebuild the four list boxes from those ArrayLists. The Add, Remove and Move handlers
' change only the ArrayLists and list boxes. The grids themselves change only when OK calls
' SaveSelectedFields, which writes Visible and Position back and saves the layout file. Toggling a
' checkbox stores the preference and rebuilds both sides from the grids, so any unsaved moves are
' lost.
Imports Act.Framework.MutableEntities
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Gallanex.Common.Classes.Objects
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

''' <summary>
''' A modal column chooser. It must be opened through the ShowDialog(grid, parent) overload, because
''' that is where mGrid is set and the lists are built; the constructor only stores the host
''' objects.
''' </summary>
Public Class frmSelectColumnsParentChild
    Inherits System.Windows.Forms.Form


#Region "Declarations"
    ''' <summary>
    ''' Parent-side columns from the GridEX_Opps root table that are hidden now or were moved out by
    ''' the user. On save every entry is hidden, including the ones FillAvailableList leaves out of
    ''' lbAvail because ShowInFieldChooser is false.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Parent-side shown columns, in the order that becomes their Position on save. lbVisible lists
    ''' them in the same order, so an lbVisible index is used directly as an index into this list.
    ''' </summary>
    Private mVisibleFields As ArrayList
    ''' <summary>
    ''' Child-table counterparts, taken from the first child table of mGrid. Rows of lbAvailContacts
    ''' and lbVisibleContacts match these lists index for index.
    ''' </summary>
    Private mAvailableFieldsChild As ArrayList
    Private mVisibleFieldsChild As ArrayList

    Private mAvailableFieldsProducts As ArrayList

    ''' <summary>
    ''' Set to True by PopulateLists when any of the contact, company or group boxes is checked.
    ''' FillAvailableList then shows names built from DataMember instead of Caption.
    ''' </summary>
    Private lDisplayFullName As Boolean = False 'Boolean to control if we should display the full name of company, contact etc. 
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private UsrViewOpportunityList As Gallanex.Common.Views.UsrViewOpportunityList
    Private PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Only stores references; the field lists stay Nothing until ShowDialog populates them.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, _
                  ByVal UsrViewOpportunityList As Gallanex.Common.Views.UsrViewOpportunityList, ByVal PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewOpportunityList = UsrViewOpportunityList
        Me.PreferencesOLP = PreferencesOLP
    End Sub

#End Region

#Region "Methods"

    Public Overloads Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX, ByVal parent As System.Windows.Forms.Form) As DialogResult
        mGrid = grid
        If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New System.Version(12, 0, 0, 0) Then
            Gallanex.Common.Classes.Opportunities.AddColumnsFromFieldDescriptors(HostFramework, grid, False)

            Gallanex.Common.Classes.Opportunities.AddColumnsChildFromFieldDescriptors(HostFramework, grid.RootTable.ChildTables(0), False)
        End If


        ' The checkboxes are restored before the handlers are attached below, so restoring them
        ' does not fire UiChkShowFields_CheckedChanged, which would write the preferences back and
        ' repopulate. Any stored value other than exactly "TRUE" leaves a box unchecked.
        ' chkShowSystem is not restored and keeps its designer state.
        chkShowContact.CheckState = IIf(Me.PreferencesOLP.GetValue("CustomizeColumns.ShowContacts") = "TRUE", System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
        chkShowCompany.CheckState = IIf(Me.PreferencesOLP.GetValue("CustomizeColumns.ShowCompanies") = "TRUE", System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
        chkShowGroup.CheckState = IIf(Me.PreferencesOLP.GetValue("CustomizeColumns.ShowGroups") = "TRUE", System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)

        PopulateLists()
        PopulateListsChildren()
        AddHandler chkShowContact.CheckedChanged, AddressOf UiChkShowFields_CheckedChanged
        AddHandler chkShowCompany.CheckedChanged, AddressOf UiChkShowFields_CheckedChanged
        AddHandler chkShowGroup.CheckedChanged, AddressOf UiChkShowFields_CheckedChanged
        AddHandler chkShowSystem.CheckedChanged, AddressOf UiChkShowFields_CheckedChanged
        ' The cast to IWin32Window selects the inherited Form.ShowDialog, so this call shows the
        ' form modally rather than re-entering this overload, and it returns that call's
        ' DialogResult.
        Return ShowDialog(CType(parent, System.Windows.Forms.IWin32Window))

    End Function



    ''' <summary>
    ''' Makes two passes over the first child table of mGrid. The first pass sets each column's
    ''' ShowInFieldChooser; the second splits the columns by Visible into the two child lists and
    ''' refills both list boxes. The lists are recreated on each call, so calling it again after a
    ''' checkbox change does not duplicate entries.
    ''' </summary>
    Public Sub PopulateListsChildren()
        Try
            Dim column As Janus.Windows.GridEX.GridEXColumn

            Dim i As Integer
            mAvailableFieldsChild = New ArrayList
            mVisibleFieldsChild = New ArrayList

            Me.lbAvailContacts.DisplayMember = "Caption"
            Me.lbVisibleContacts.DisplayMember = "Caption"


            ' GetColumnInPosition walks columns by display position, not collection index, so both
            ' lists start in the order the grid shows them.
            For i = 0 To Me.mGrid.RootTable.ChildTables(0).Columns.Count - 1
                column = Me.mGrid.RootTable.ChildTables(0).Columns.GetColumnInPosition(i)

                Dim lExists As Boolean = False

                ' The product field descriptors are enumerated again for each column; the loop
                ' stops at the first descriptor whose Name equals the column's DataMember.
                For Each oFieldDescriptor As MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors

                    If oFieldDescriptor.Name = column.DataMember Then
                        lExists = True
                        column.ShowInFieldChooser = True
                        Exit For
                    End If
                Next

                ' Together with the next line, the flag ends up as "matches a descriptor Or is
                ' visible". For example, a hidden column whose DataMember matches no descriptor is
                ' kept out of the grid's own field chooser.
                If Not lExists And Not column.Visible Then column.ShowInFieldChooser = False

                If column.Visible = True Then column.ShowInFieldChooser = True
            Next


            Dim m As Integer
            ' GridEx returns mGrid, so this is the same child table as above. Every column goes
            ' into exactly one list, whatever its ShowInFieldChooser value.
            For m = 0 To Me.GridEx.RootTable.ChildTables(0).Columns.Count - 1
                column = Me.GridEx.RootTable.ChildTables(0).Columns.GetColumnInPosition(m)
                If column.Visible Then
                    AddVisibleFieldChild(column, False)
                Else
                    AddAvailableFieldChild(column, False)
                End If
            Next
            FillAvailableListChild()
            FillVisibleListChild()

        Catch Err As Exception
            LogError.Write(Err, "PopulateListsChildren")
        End Try
    End Sub

    ''' <summary>
    ''' Adjusts ShowInFieldChooser and captions on the GridEx root columns by DataMember prefix, may
    ''' add contact, company or group columns, and then rebuilds the parent lists from the
    ''' GridEX_Opps root table by Visible flag. The prefixes are matched as text with a trailing
    ''' space, e.g. "CONTACT ".
    ''' </summary>
    Public Sub PopulateLists()
        Try
            Dim column As Janus.Windows.GridEX.GridEXColumn
            Dim i As Integer

            ' Reset here so the flag is True only when a box is checked in this pass; each checked
            ' branch below sets it again.
            lDisplayFullName = False
            'Reset the Opportunity field visibility so they don't display
            For Each column In Me.GridEx.RootTable.Columns
                ' When chkShowSystem is checked, every "OPPORTUNITY " column is offered. Otherwise
                ' only columns with a Tag are offered, and a Tag that is a field descriptor also
                ' supplies the caption from its DisplayName. Columns with any other prefix are
                ' left untouched by this loop.
                If column.DataMember.ToString.StartsWith("OPPORTUNITY ") Then
                    If chkShowSystem.CheckState = CheckState.Checked Then 'Show all fields
                        column.ShowInFieldChooser = True
                    Else
                        If column.Tag IsNot Nothing Then
                            column.ShowInFieldChooser = True
                            If TypeOf (column.Tag) Is MutableEntityFieldDescriptor Then
                                column.Caption = CType(column.Tag, MutableEntityFieldDescriptor).DisplayName
                            End If
                        Else
                            column.ShowInFieldChooser = False
                        End If
                    End If
                End If
            Next

            'set up parent columns
            If Me.chkShowContact.Checked Then
                ' Adds the contact descriptor columns to the root table; the extra True argument
                ' is passed only for contacts. Every "CONTACT " column is then offered. Unchecking
                ' the box only removes such columns from the chooser; it neither deletes them nor
                ' changes Visible.
                Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, True)
                lDisplayFullName = True
                For Each column In Me.GridEx.RootTable.Columns
                    If column.DataMember.ToString.StartsWith("CONTACT ") Then
                        column.ShowInFieldChooser = True
                    End If
                Next
            Else
                For Each column In Me.GridEx.RootTable.Columns
                    If column.DataMember.ToString.StartsWith("CONTACT ") Then
                        column.ShowInFieldChooser = False
                    End If
                Next
            End If

            If Me.chkShowCompany.Checked Then
                ' Same pattern as contacts, for columns whose DataMember starts with "COMPANY ".
                Gallanex.Common.Classes.Companies.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False)
                lDisplayFullName = True
                For Each column In Me.GridEx.RootTable.Columns
                    If column.DataMember.ToString.StartsWith("COMPANY ") Then
                        column.ShowInFieldChooser = True
                    End If
                Next
            Else
                For Each column In Me.GridEx.RootTable.Columns
                    If column.DataMember.ToString.StartsWith("COMPANY ") Then
                        column.ShowInFieldChooser = False
                    End If
                Next
            End If

            If Me.chkShowGroup.Checked Then
                ' Same pattern again, for columns whose DataMember starts with "GROUP ".
                Gallanex.Common.Classes.Groups.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False)
                lDisplayFullName = True
                For Each column In Me.GridEx.RootTable.Columns
                    If column.DataMember.ToString.StartsWith("GROUP ") Then
                        column.ShowInFieldChooser = True
                    End If
                Next
            Else
                For Each column In Me.GridEx.RootTable.Columns
                    If column.DataMember.ToString.StartsWith("GROUP ") Then
                        column.ShowInFieldChooser = False
                    End If
                Next
            End If

            ' The lists are rebuilt fresh from the Visible flags, so any Add, Remove or Move made
            ' in the dialog and not yet saved is discarded here.
            mAvailableFields = New ArrayList
            mAvailableFieldsProducts = New ArrayList 'Fields from Linked Products
            mVisibleFields = New ArrayList
            ' FillAvailableList filters these columns by ShowInFieldChooser, so the prefix flags
            ' set above affect them when GridEX_Opps is the grid that was passed to ShowDialog.
            For i = 0 To Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps.RootTable.Columns.Count - 1
                column = Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps.RootTable.Columns.GetColumnInPosition(i)
                If column.Visible Then
                    AddVisibleField(column, False)
                Else
                    AddAvailableField(column, False)
                End If
            Next
            FillAvailableList()
            FillVisibleList()

        Catch Err As Exception
            LogError.Write(Err, "PopulateLists")
        End Try
    End Sub

    ''' <summary>
    ''' lRefresh is False during bulk population, so the list box is refilled once at the end rather
    ''' than once per column. It is True when a single column is moved.
    ''' </summary>
    Private Sub AddAvailableFieldChild(ByVal columnChild As Janus.Windows.GridEX.GridEXColumn, ByVal lRefresh As Boolean)
        Try
            mAvailableFieldsChild.Add(columnChild)
            If lRefresh Then FillAvailableListChild()
        Catch Err As Exception
            LogError.Write(Err, "AddAvailableFieldChild")
        End Try
    End Sub

    ''' <summary>
    ''' Parent-side counterpart without a Try block, so an exception goes to the caller's handler.
    ''' </summary>
    Private Sub AddAvailableField(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)
        mAvailableFields.Add(column)
        If refresh Then FillAvailableList()
    End Sub

    ''' <summary>
    ''' Sorts mAvailableFieldsChild in place by caption (invariant culture, StringSort) before
    ''' listing it, and lists every entry. Row i of lbAvailContacts is therefore element i of the
    ''' ArrayList, which uiBtnAddContacts_Click relies on. Display text comes from
    ''' GetColumnFriendlyName.
    ''' </summary>
    Private Sub FillAvailableListChild()
        Try
            Me.lbAvailContacts.Items.Clear()
            Dim lDisplayProductFields As Boolean
            'default display standard fields unless changed in Preferences
            lDisplayProductFields = IIf(PreferencesOLP.GetValue("PullProductFields") = "TRUE", True, False)

            ' Upper-cased so the helper receives the same text whatever case the preference was
            ' stored in.
            Dim sFieldsProducts As String = PreferencesOLP.GetValue("DisplayProductFields").ToString.ToUpper

            Dim sorter As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            If Not mAvailableFieldsChild Is Nothing Then mAvailableFieldsChild.Sort(sorter)

            If Not mAvailableFieldsChild Is Nothing Then
                Dim column As Janus.Windows.GridEX.GridEXColumn
                For Each column In mAvailableFieldsChild
                    Me.lbAvailContacts.Items.Add(Gallanex.Common.GridEx.Sorting.GetColumnFriendlyName(column, sFieldsProducts, Gallanex.Common.Classes.ACTData.ACTTableName.ContactProducts.ToString))
                Next
            End If
            'Active only if fields to select
            If Me.lbAvailContacts.Items.Count > 0 Then
                Me.lbAvailContacts.SelectedIndex = 0
                Me.uiBtnAddContacts.Enabled = True
            Else
                Me.uiBtnAddContacts.Enabled = False
            End If
        Catch Err As Exception
            LogError.Write(Err, "FillAvailableListChild")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the available side, nothing is sorted here. The rows keep the user's order from
    ''' mVisibleFieldsChild, which becomes the column Position on save.
    ''' </summary>
    Private Sub FillVisibleListChild()
        Try
            Me.lbVisibleContacts.Items.Clear()
            Dim lDisplayProductFields As Boolean
            'default display standard fields unless changed in Preferences
            lDisplayProductFields = IIf(PreferencesOLP.GetValue("PullProductFields") = "TRUE", True, False)

            Dim sFieldsProducts As String = PreferencesOLP.GetValue("DisplayProductFields").ToString.ToUpper


            Dim sorter As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)

            If Not mVisibleFieldsChild Is Nothing Then
                Dim column As Janus.Windows.GridEX.GridEXColumn
                For Each column In mVisibleFieldsChild
                    Me.lbVisibleContacts.Items.Add(Gallanex.Common.GridEx.Sorting.GetColumnFriendlyName(column, sFieldsProducts, Gallanex.Common.Classes.ACTData.ACTTableName.ContactProducts.ToString))
                Next
            End If
            If Me.lbVisibleContacts.Items.Count > 0 Then
                Me.lbVisibleContacts.SelectedIndex = 0
                Me.uiBtnRemoveContacts.Enabled = True
            Else
                Me.uiBtnRemoveContacts.Enabled = False
            End If
        Catch Err As Exception
            LogError.Write(Err, "FillVisibleListChild")
        End Try
    End Sub

    ''' <summary>
    ''' Sorts by column key and skips columns whose ShowInFieldChooser is False. Each row is an
    ''' ObjectNamed carrying its column, and Sorted = True then reorders the rows by display text.
    ''' Row positions therefore do not match mAvailableFields, which is why uiBtnAdd_Click reads the
    ''' column from the selected item rather than by index.
    ''' </summary>
    Private Sub FillAvailableList()
        Try
            Me.lbAvail.Items.Clear()
            Me.lbAvail.DisplayMember = "Name"
            Me.lbAvail.ValueMember = "Value"

            If Not mAvailableFields Is Nothing Then
                'first bind the lookup
                Dim sorter As New Gallanex.Common.GridEx.Sorting.ColumnKeySort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
                mAvailableFields.Sort(sorter)
            End If

            If Not mAvailableFields Is Nothing Then
                Dim column As Janus.Windows.GridEX.GridEXColumn
                For Each column In mAvailableFields
                    If column.ShowInFieldChooser Then 'field is visible
                        ' Example: "TBL_OPPORTUNITY.NAME" becomes "OPPORTUNITY NAME" and
                        ' "FLD_CUSTOM.NOTE" becomes "OPPORTUNITY NOTE" before ProperCase is
                        ' applied.
                        If lDisplayFullName Then
                            Dim sDisplayName As String = column.DataMember
                            sDisplayName = column.DataMember.Replace("TBL_OPPORTUNITY.", "OPPORTUNITY ")
                            sDisplayName = sDisplayName.Replace("FLD_CUSTOM" & ".", "OPPORTUNITY ")
                            sDisplayName = Gallanex.Common.Utilities.Strings.ProperCase(sDisplayName)
                            Me.lbAvail.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(column, sDisplayName))
                        Else
                            Me.lbAvail.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(column, column.Caption))
                        End If
                    Else
                        'field not visible
                    End If
                Next
            End If

            If Not mAvailableFieldsProducts Is Nothing Then
                Dim column As Janus.Windows.GridEX.GridEXColumn
                For Each column In mAvailableFieldsProducts
                    Me.lbAvail.Items.Add(Gallanex.Common.GridEx.Sorting.GetColumnFriendlyName(column, "sDisplayProductFields", Gallanex.Common.Classes.ACTData.ACTTableName.ContactProducts.ToString))
                Next
            End If


            'Active only if fields to select
            If Me.lbAvail.Items.Count > 0 Then
                Me.lbAvail.SelectedIndex = 0
                Me.uiBtnAdd.Enabled = True
            Else
                Me.uiBtnAdd.Enabled = False
            End If
            ' Applied after filling, so the list box reorders all rows alphabetically by displayed
            ' name.
            Me.lbAvail.Sorted = True
        Catch Err As Exception
            LogError.Write(Err, "FillAvailableList")
        End Try
    End Sub

    ''' <summary>
    ''' Appends the column, so a newly added child column lands last in both the list and its
    ''' eventual Position.
    ''' </summary>
    Private Sub AddVisibleFieldChild(ByVal columnChild As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)
        mVisibleFieldsChild.Add(columnChild)
        If refresh Then FillVisibleListChild()
    End Sub

    ''' <summary>
    ''' Appends to the end of the visible order; uiBtnAdd_Click then selects the last lbVisible row
    ''' to highlight the column just added.
    ''' </summary>
    Private Sub AddVisibleField(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)
        mVisibleFields.Add(column)
        If refresh Then FillVisibleList()
    End Sub

    ''' <summary>
    ''' No sort and no filter, so row i is always mVisibleFields(i); the Remove, Move and selection
    ''' handlers depend on this. The full-name flag is recomputed locally from the checkboxes, which
    ''' gives the same result PopulateLists would set on the field.
    ''' </summary>
    Private Sub FillVisibleList()
        Try
            Me.lbVisible.Items.Clear()
            Me.lbVisible.DisplayMember = "DisplayName"
            Me.lbVisible.ValueMember = "Value"
            Dim lDisplayFullName As Boolean = False
            If chkShowContact.Checked Then
                lDisplayFullName = True
            End If
            If chkShowCompany.Checked Then
                lDisplayFullName = True
            End If
            If chkShowGroup.Checked Then
                lDisplayFullName = True
            End If

            If Not mVisibleFields Is Nothing Then
                Dim column As Janus.Windows.GridEX.GridEXColumn
                For Each column In mVisibleFields
                    Dim sDisplayName As String = column.DataMember
                    If column.DataMember.LastIndexOf(".") <> -1 Then
                        sDisplayName = Gallanex.Common.Utilities.Strings.ProperCase(column.DataMember.Substring(column.DataMember.LastIndexOf(".") + 1))
                    End If
                    If lDisplayFullName Then
                        Dim sDisplayName1 As String = column.DataMember
                        sDisplayName1 = column.DataMember.Replace("TBL_OPPORTUNITY.", "OPPORTUNITY ")
                        sDisplayName1 = sDisplayName1.Replace("FLD_CUSTOM" & ".", "OPPORTUNITY ")
                        sDisplayName1 = Gallanex.Common.Utilities.Strings.ProperCase(sDisplayName1)
                        Me.lbVisible.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(column, sDisplayName1))
                    Else
                        Me.lbVisible.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(column, column.Caption))
                    End If

                Next
            End If
            If Me.lbVisible.Items.Count > 0 Then
                Me.lbVisible.SelectedIndex = 0
                Me.uiBtnRemove.Enabled = True
            Else
                Me.uiBtnRemove.Enabled = False
            End If

        Catch Err As Exception
            LogError.Write(Err, "FillVisibleList")
        End Try

    End Sub

    ''' <summary>
    ''' Hides every available column first, then shows each visible one with Position equal to its
    ''' list index; for example, visible [A, B, C] receive positions 0, 1 and 2. Only columns held
    ''' in the four lists are touched. The GridEX_Opps layout is then written to disk.
    ''' </summary>
    Private Sub SaveSelectedFields()
        Try
            If Not Me.mAvailableFields Is Nothing Then
                Dim column As Janus.Windows.GridEX.GridEXColumn
                For Each column In Me.mAvailableFields
                    column.Visible = False
                Next
            End If

            If Not Me.mVisibleFields Is Nothing Then
                Dim icolumn As Integer = 0
                Dim column As Janus.Windows.GridEX.GridEXColumn
                For Each column In Me.mVisibleFields
                    column.Visible = True
                    column.Position = icolumn
                    icolumn = icolumn + 1
                Next
            End If

            'Save settings for parent/child list.

            If Not Me.mAvailableFieldsChild Is Nothing Then
                Dim column1 As Janus.Windows.GridEX.GridEXColumn
                For Each column1 In Me.mAvailableFieldsChild
                    column1.Visible = False
                Next
            End If

            If Not Me.mVisibleFieldsChild Is Nothing Then
                Dim icolumn As Integer = 0
                Dim column1 As Janus.Windows.GridEX.GridEXColumn
                For Each column1 In Me.mVisibleFieldsChild
                    column1.Visible = True
                    ' Replaces any existing Tag on the child column with this table name string.
                    column1.Tag = "TBL_OPPORTUNITY_PRODUCT"
                    column1.Position = icolumn
                    icolumn = icolumn + 1
                Next
            End If
            ' The file path is the preference folder concatenated directly with the layout file
            ' name chosen for the current view mode; no separator is inserted between them.
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameCurrentLayout(Me.UsrViewOpportunityList.EntityViewMode.ToString), Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps)


        Catch Err As Exception
            LogError.Write(Err, "SaveSelectedFields")
        End Try
    End Sub

#End Region

#Region "Events"
    ''' <summary>
    ''' Shared by all four checkboxes. Only the contact, company and group states are persisted;
    ''' chkShowSystem still triggers a full rebuild. Rebuilding reads Visible from the grids, so
    ''' pending moves are lost.
    ''' </summary>
    Private Sub UiChkShowFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Me.PreferencesOLP.SetValue("CustomizeColumns.ShowContacts", IIf(Me.chkShowContact.Checked, "TRUE", "FALSE"))
            Me.PreferencesOLP.SetValue("CustomizeColumns.ShowCompanies", IIf(Me.chkShowCompany.Checked, "TRUE", "FALSE"))
            Me.PreferencesOLP.SetValue("CustomizeColumns.ShowGroups", IIf(Me.chkShowGroup.Checked, "TRUE", "FALSE"))

            PopulateLists() 'reload lists
            PopulateListsChildren()
        Catch Err As Exception
            LogError.Write(Err, "UiChkContacts_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Up is enabled when the selection is not the first row and Down when it is not the last row.
    ''' The Edit caption reads mVisibleFields at the list index, relying on the two being aligned.
    ''' "If Count" treats any non-zero count as True.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            Me.uiBtnMoveUp.Enabled = (Me.lbVisible.SelectedIndex > 0)
            Me.uiBtnMoveDown.Enabled = (Me.lbVisible.SelectedIndex < Me.lbVisible.Items.Count - 1)
            If Me.mVisibleFields.Count Then
                If Me.lbVisible.SelectedIndex <> -1 Then
                    Dim index As Integer = Me.lbVisible.SelectedIndex
                    Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mVisibleFields(index), Janus.Windows.GridEX.GridEXColumn)
                    Me.uiBtnEdit.Text = "Format Column : " & column.Caption
                    Me.uiBtnEdit.Enabled = True
                Else
                    Me.uiBtnEdit.Text = "Format Column : "
                    Me.uiBtnEdit.Enabled = False
                End If
            Else
                Me.uiBtnEdit.Enabled = False
            End If
        Catch Err As Exception
            LogError.Write(Err, "lbVisible_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Child-side counterpart; the column comes from mVisibleFieldsChild at the same index as the
    ''' selected row.
    ''' </summary>
    Private Sub lbVisibleContacts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVisibleContacts.SelectedIndexChanged
        Try
            Me.uiBtnMoveUpContacts.Enabled = (Me.lbVisibleContacts.SelectedIndex > 0)
            Me.uiBtnMoveDownContacts.Enabled = (Me.lbVisibleContacts.SelectedIndex < Me.lbVisibleContacts.Items.Count - 1)

            If Me.lbVisibleContacts.SelectedIndex <> -1 Then
                Dim index As Integer = Me.lbVisibleContacts.SelectedIndex
                Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mVisibleFieldsChild(index), Janus.Windows.GridEX.GridEXColumn)
                Me.uiBtnEditContacts.Text = "Format Column : " & column.Caption
                Me.uiBtnEditContacts.Enabled = True
            Else
                Me.uiBtnEditContacts.Text = "Format Column : "
                Me.uiBtnEditContacts.Enabled = False
            End If

        Catch Err As Exception
            LogError.Write(Err, "lbVisibleContacts_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking reuses the button handlers, passing Nothing as sender, which those handlers
    ''' ignore.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        Me.uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbAvailContacts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvailContacts.DoubleClick
        Me.uiBtnAddContacts_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        Me.uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisibleContacts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisibleContacts.DoubleClick
        Me.uiBtnRemoveContacts_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Reads the column from the selected item's Value because lbAvail rows are filtered and
    ''' sorted. After both refills it selects the newly appended last visible row and keeps the
    ''' available selection at the same index, or the last row. An empty list gives -1, which clears
    ''' the selection.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            If Me.lbAvail.SelectedIndex <> -1 Then
                Dim index As Integer = Me.lbAvail.SelectedIndex
                Dim column As Janus.Windows.GridEX.GridEXColumn = CType(CType(Me.lbAvail.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Janus.Windows.GridEX.GridEXColumn)
                Me.mAvailableFields.Remove(column)
                Me.FillAvailableList()
                AddVisibleField(column, True)
                Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
                If index < Me.lbAvail.Items.Count Then
                    Me.lbAvail.SelectedIndex = index
                Else
                    Me.lbAvail.SelectedIndex = (Me.lbAvail.Items.Count - 1)
                End If
            End If
        Catch Err As Exception
            LogError.Write(Err, "uiBtnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Indexes mAvailableFieldsChild directly; this works because FillAvailableListChild sorted
    ''' that list before filling the rows.
    ''' </summary>
    Private Sub uiBtnAddContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddContacts.Click
        Try
            If Me.lbAvailContacts.SelectedIndex <> -1 Then
                Dim index As Integer = Me.lbAvailContacts.SelectedIndex
                Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mAvailableFieldsChild(index), Janus.Windows.GridEX.GridEXColumn)
                Me.mAvailableFieldsChild.Remove(column)
                Me.FillAvailableListChild()
                AddVisibleFieldChild(column, True)
                Me.lbVisibleContacts.SelectedIndex = Me.lbVisibleContacts.Items.Count - 1
                If index < Me.lbAvailContacts.Items.Count Then
                    Me.lbAvailContacts.SelectedIndex = index
                Else
                    Me.lbAvailContacts.SelectedIndex = (Me.lbAvailContacts.Items.Count - 1)
                End If
            End If
        Catch Err As Exception
            LogError.Write(Err, "uiBtnAddContacts_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The removed column is appended to mAvailableFields, but lbAvail is re-sorted, so the last
    ''' row selected afterwards may be a different column. A column whose ShowInFieldChooser is
    ''' False goes back into the list without getting a row.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            If Me.lbVisible.SelectedIndex <> -1 Then
                Dim index As Integer = Me.lbVisible.SelectedIndex
                Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mVisibleFields(index), Janus.Windows.GridEX.GridEXColumn)
                Me.mVisibleFields.Remove(column)
                FillVisibleList()
                AddAvailableField(column, True)
                Me.lbAvail.SelectedIndex = (Me.lbAvail.Items.Count - 1)
                If index < Me.lbVisible.Items.Count Then
                    Me.lbVisible.SelectedIndex = index
                Else
                    Me.lbVisible.SelectedIndex = (Me.lbVisible.Items.Count - 1)
                End If

            End If
        Catch Err As Exception
            LogError.Write(Err, "uiBtnRemove_Click")
        End Try
    End Sub


    Private Sub uiBtnRemoveContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemoveContacts.Click
        Try
            If Me.lbVisibleContacts.SelectedIndex <> -1 Then
                Dim index As Integer = Me.lbVisibleContacts.SelectedIndex
                Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mVisibleFieldsChild(index), Janus.Windows.GridEX.GridEXColumn)
                Me.mVisibleFieldsChild.Remove(column)
                FillVisibleListChild()
                AddAvailableFieldChild(column, True)
                Me.lbAvailContacts.SelectedIndex = (Me.lbAvailContacts.Items.Count - 1)
                If index < Me.lbVisibleContacts.Items.Count Then
                    Me.lbVisibleContacts.SelectedIndex = index
                Else
                    Me.lbVisibleContacts.SelectedIndex = (Me.lbVisibleContacts.Items.Count - 1)
                End If
            End If
        Catch Err As Exception
            LogError.Write(Err, "uiBtnRemoveContacts_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Trace: visible [A, B, C] with C selected (index 2). Remove gives [A, B], Insert at 1 gives
    ''' [A, C, B], and row 1 is selected. This relies on Up being disabled at index 0.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim index As Integer = Me.lbVisible.SelectedIndex
            Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mVisibleFields(index), Janus.Windows.GridEX.GridEXColumn)
            Me.mVisibleFields.Remove(column)
            Me.mVisibleFields.Insert((index - 1), column)
            FillVisibleList()
            Me.lbVisible.SelectedIndex = (index - 1)
        Catch Err As Exception
            LogError.Write(Err, "uiBtnMoveUp_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Same remove-and-insert move on the child list; rows match because FillVisibleListChild keeps
    ''' list order.
    ''' </summary>
    Private Sub uiBtnMoveUpContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUpContacts.Click
        Try
            Dim index As Integer = Me.lbVisibleContacts.SelectedIndex
            Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mVisibleFieldsChild(index), Janus.Windows.GridEX.GridEXColumn)
            Me.mVisibleFieldsChild.Remove(column)
            Me.mVisibleFieldsChild.Insert((index - 1), column)
            FillVisibleListChild()
            Me.lbVisibleContacts.SelectedIndex = (index - 1)
        Catch Err As Exception
            LogError.Write(Err, "uiBtnMoveUpContacts_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Trace: [A, B, C] with A selected (index 0). Remove gives [B, C], Insert at 1 gives [B, A,
    ''' C], and row 1 is selected.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim index As Integer = Me.lbVisible.SelectedIndex
            Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mVisibleFields(index), Janus.Windows.GridEX.GridEXColumn)
            Me.mVisibleFields.Remove(column)
            Me.mVisibleFields.Insert((index + 1), column)
            FillVisibleList()
            Me.lbVisible.SelectedIndex = (index + 1)
        Catch Err As Exception
            LogError.Write(Err, "uiBtnMoveDown_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Child-side version of the move-down step, with the same index trace.
    ''' </summary>
    Private Sub uiBtnMoveDownContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDownContacts.Click
        Try
            Dim index As Integer = Me.lbVisibleContacts.SelectedIndex
            Dim column As Janus.Windows.GridEX.GridEXColumn = CType(Me.mVisibleFieldsChild(index), Janus.Windows.GridEX.GridEXColumn)
            Me.mVisibleFieldsChild.Remove(column)
            Me.mVisibleFieldsChild.Insert((index + 1), column)
            FillVisibleListChild()
            Me.lbVisibleContacts.SelectedIndex = (index + 1)
        Catch Err As Exception
            LogError.Write(Err, "uiBtnMoveDownContacts_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the choices to the grids and the layout file, then closes; DialogResult is not set in
    ''' this handler.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.SaveSelectedFields()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Skips SaveSelectedFields, so Visible and Position stay as they were. Preference writes from
    ''' checkbox changes and the chooser and caption changes made by PopulateLists remain in effect.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    Private Sub uiBtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEdit.Click

    End Sub

    ''' <summary>
    ''' Opens the column editor for the child column at the selected row, passing the
    ''' ContactProducts table and an empty string.
    ''' </summary>
    Private Sub uiBtnEditContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEditContacts.Click
        Try
            If Me.lbVisibleContacts.SelectedIndex <> -1 Then
                Dim index As Integer = Me.lbVisibleContacts.SelectedIndex
                GridExFunctions.GridExColumnEdit(Me.HostApplication, Me.HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.ContactProducts, "", CType(Me.mVisibleFieldsChild(index), GridEXColumn))
            End If
        Catch Err As Exception
            LogError.Write(Err, "uiBtnEditContacts_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Values pass to and from the appearance dialog as strings. TotalRow is an InheritableBoolean,
    ''' so ToUpper gives "TRUE", "FALSE" or "DEFAULT", and on return only "TRUE" maps to True; a
    ''' Default setting therefore comes back as False. Settings are written back however the dialog
    ''' closed, and Using disposes it afterwards.
    ''' </summary>
    Private Sub UiBtnAppearance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAppearance.Click
        Try
            Using AppearanceOptions As New Gallanex.Common.GridEx.frmAppearance()
                AppearanceOptions.Grid = Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps
                AppearanceOptions.AutoRefresh = PreferencesOLP.GetValue("AutoRefresh")
                AppearanceOptions.AutoRefreshMinutes = PreferencesOLP.GetValue("AutoRefreshMinutes")
                AppearanceOptions.FilterModeStyle = PreferencesOLP.GetValue("FilterModeStyle")
                AppearanceOptions.EditHyperLinksON = PreferencesOLP.GetValue("EditHyperLinksON")


                AppearanceOptions.ShowGroupByheader = Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps.GroupByBoxVisible.ToString.ToUpper
                AppearanceOptions.ShowTotalRow = Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps.TotalRow.ToString.ToUpper

                AppearanceOptions.ShowDialog()

                Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps.GroupByBoxVisible = IIf(AppearanceOptions.ShowGroupByheader = "TRUE", True, False)
                If AppearanceOptions.ShowTotalRow = "TRUE" Then
                    Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps.TotalRow = InheritableBoolean.True
                Else
                    Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps.TotalRow = InheritableBoolean.False
                End If

                PreferencesOLP.SetValue("AutoRefresh", AppearanceOptions.AutoRefresh)
                PreferencesOLP.SetValue("AutoRefreshMinutes", AppearanceOptions.AutoRefreshMinutes)
                PreferencesOLP.SetValue("FilterModeStyle", AppearanceOptions.FilterModeStyle)
                PreferencesOLP.SetValue("EditHyperLinksON", AppearanceOptions.EditHyperLinksON)
            End Using


        Catch Err As Exception
            LogError.Write(Err, "UsrGridEx:mnuActions_Appearances_click")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Set by ShowDialog and exposed through GridEx; PopulateLists and PopulateListsChildren both
    ''' read the grid through this field.
    ''' </summary>
    Private mGrid As Janus.Windows.GridEX.GridEX
    Public Property GridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return Me.mGrid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            Me.mGrid = Value
        End Set
    End Property

End Class
