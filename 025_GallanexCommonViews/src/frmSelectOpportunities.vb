' Lets the user pick opportunities from one grid into a second and hands the picked set back as an
' OpportunityList. On load, every opportunity the framework returns is copied into a DataTable
' bound to the available grid. A schema clone of that table backs the selected grid and is seeded
' from any list assigned through SelectedOpportuinities beforehand. Double-clicks or the add and
' remove buttons move rows between the grids, and reading SelectedOpportuinities afterwards
' rebuilds the list from the IDs left in the selected table.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Shared
Imports Act.Framework.Groups
Imports System.Data
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Utilities
Public Class frmSelectOpportunities
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' Holds the preselected list assigned before Load and, once the getter has run, the list
    ''' rebuilt from the selected rows.
    ''' </summary>
    Private _OpportunityList As OpportunityList
    ''' <summary>
    ''' Every opportunity fetched at load; its items only feed odtOppsTable.
    ''' </summary>
    Private _OpportunitiesList As OpportunityList
    Private HostFramework As ActFramework
    Private HostApplication As ActApplication
    Private odtOppsTable As New DataTable("Opps")
    ''' <summary>
    ''' Replaced at load by a schema-only clone of odtOppsTable, so both tables take row values in
    ''' the same column order.
    ''' </summary>
    Private odtOppsTableSelected As New DataTable("Opps")
    ''' <summary>
    ''' The host references are kept for Load and the property getter; the checkbox handler is
    ''' attached with AddHandler rather than Handles.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler Me.uichkAllFields.CheckedChanged, AddressOf uichkAllFields_CheckedChanged
    End Sub
    Public Property SelectedOpportuinities() As OpportunityList
        Get
            ' After OK: the opportunities of the selected grid's rows (joined from 023's copy of this
            ' form, whose callers read the selection back).
            Dim idArray(odtOppsTableSelected.Rows.Count - 1) As Guid
            ' The array's upper bound is Rows.Count - 1, so three rows give slots 0 to 2 and an
            ' empty table gives a zero-length array; idx starts at 0 and advances once per row.
            Dim idx As Integer
            For Each oDr As DataRow In odtOppsTableSelected.Rows
                idArray(idx) = New Guid(oDr("ID").ToString())
                idx += 1
            Next
            ' The shared Gallanex helper turns the Guid array back into opportunities, and the
            ' result is cached in _OpportunityList.
            _OpportunityList = Gallanex.Common.Classes.Opportunities.GetOpportunityListByGuids(HostFramework, idArray)
            Return _OpportunityList
        End Get
        Set(ByVal value As OpportunityList)
            ' Must be set before the form loads, because Load is where these opportunities are
            ' copied into the selected grid.
            _OpportunityList = value
        End Set
    End Property
    Private Sub frmSelectOpportunities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Grid columns are defined by hand and linked through DataMember to DataTable column
            ' names, so those names must match the table built below; the selected grid shows only
            ' Name.
            Dim column As New GridEXColumn("Name", ColumnType.Text)
            column.Caption = "Name"
            column.DataMember = "Name"
            column.Key = "Name"
            column.Width = 200
            Me.GridEX_Selected.RootTable.Columns.Add(column)

            column = New GridEXColumn("Name", ColumnType.Text)
            column.Caption = "Name"
            column.DataMember = "Name"
            column.Key = "Name"
            column.Width = 200
            Me.GridEX_Avaliable.RootTable.Columns.Add(column)

            column = New GridEXColumn("ProductTotal", ColumnType.Text)
            column.Caption = "ProductTotal"
            column.DataMember = "ProductTotal"
            column.Key = "ProductTotal"
            column.Width = 75
            Me.GridEX_Avaliable.RootTable.Columns.Add(column)

            column = New GridEXColumn("ProductNames", ColumnType.Text)
            column.Caption = "ProductNames"
            column.DataMember = "ProductNames"
            column.Key = "ProductNames"
            column.Width = 100
            Me.GridEX_Avaliable.RootTable.Columns.Add(column)
            Me.GridEX_Avaliable.RootTable.SortKeys.Add("Name", Janus.Windows.GridEX.SortOrder.Ascending)

            ' Each opportunity returned for a Nothing argument becomes one row of the available
            ' table.
            Me._OpportunitiesList = HostFramework.Opportunities.GetOpportunities(Nothing)

            odtOppsTable.Columns.Add("Created", GetType(Date))
            odtOppsTable.Columns.Add("CreateDate", GetType(Date))
            odtOppsTable.Columns.Add("DaysOpen", GetType(Integer))
            odtOppsTable.Columns.Add("EditDate", GetType(Date))
            odtOppsTable.Columns.Add("EstimatedCloseDate", GetType(Date))
            odtOppsTable.Columns.Add("GrossMargin", GetType(Decimal))
            odtOppsTable.Columns.Add("LastEditor", GetType(String))
            odtOppsTable.Columns.Add("LastModified", GetType(Date))
            odtOppsTable.Columns.Add("Name", GetType(String))
            odtOppsTable.Columns.Add("OpenDate", GetType(Date))
            odtOppsTable.Columns.Add("Probability", GetType(Integer))
            odtOppsTable.Columns.Add("ProcessName", GetType(String))
            odtOppsTable.Columns.Add("ProductTotal", GetType(Decimal))
            odtOppsTable.Columns.Add("RecordCreator", GetType(String))
            odtOppsTable.Columns.Add("RecordManager", GetType(String))
            odtOppsTable.Columns.Add("Stage", GetType(String))
            odtOppsTable.Columns.Add("State", GetType(String))
            odtOppsTable.Columns.Add("Status", GetType(String))
            odtOppsTable.Columns.Add("WeightedTotal", GetType(Decimal))
            odtOppsTable.Columns.Add("ID", GetType(Guid))
            ' The Opportunity object itself is stored so AddGroup can read it back from a grid
            ' row.
            odtOppsTable.Columns.Add("Opp", GetType(Object))

            ' Clone copies the columns but no rows.
            odtOppsTableSelected = odtOppsTable.Clone

            For Each Opp As Opportunity In _OpportunitiesList
                ' Values are positional and must follow the column order above: 21 values for 21
                ' columns, ending with ID and the object.
                odtOppsTable.Rows.Add(Opp.Created, Opp.CreateDate, Opp.DaysOpen, Opp.EditDate, Opp.EstimatedCloseDate, Opp.GrossMargin, _
                             Opp.LastEditor, Opp.LastModified, Opp.Name, Opp.OpenDate, Opp.Probability, Opp.Stage.Process.Name, Opp.ProductTotal, Opp.RecordCreator, _
                             Opp.RecordManager, Opp.Stage.ToString, Opp.State.ToString, Opp.Status.ToString, Opp.WeightedTotal, Opp.ID, Opp)
            Next
            Me.GridEX_Avaliable.SetDataBinding(odtOppsTable, "")
            ' The inner Try keeps a failure while loading the preselected list from skipping
            ' RefreshUI.
            Try
                If _OpportunityList IsNot Nothing Then
                    For Each Opp As Opportunity In _OpportunityList
                        ' Only 20 values are given here, so the trailing Opp column stays empty in
                        ' the selected table; nothing in this form reads it there.
                        odtOppsTableSelected.Rows.Add(Opp.Created, Opp.CreateDate, Opp.DaysOpen, Opp.EditDate, Opp.EstimatedCloseDate, Opp.GrossMargin, _
                                     Opp.LastEditor, Opp.LastModified, Opp.Name, Opp.OpenDate, Opp.Probability, Opp.Stage.Process.Name, Opp.ProductTotal, Opp.RecordCreator, _
                                     Opp.RecordManager, Opp.Stage.ToString, Opp.State.ToString, Opp.Status.ToString, Opp.WeightedTotal, Opp.ID)

                    Next
                    Me.GridEX_Selected.SetDataBinding(odtOppsTableSelected, "")
                End If
            Catch ex As Exception
                LogError.Write(ex, "frmSelectGroupCompany_Load:load attached opportunities")
            End Try
            RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Reacts to the all-fields checkbox wired up in the constructor.
    ''' </summary>
    Private Sub uichkAllFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshUI()
    End Sub

    Private Sub RefreshUI()
        Try
            If Me.uichkAllFields.Checked Then
                GridEX_Avaliable.RootTable.Columns.Clear()
                ' RetrieveStructure rebuilds the columns from the bound table, so every DataTable
                ' column, ID and Opp included, replaces the three hand-made ones; auto resize is
                ' turned off so they keep their own widths.
                GridEX_Avaliable.RetrieveStructure()
                GridEX_Avaliable.ColumnAutoResize = False
            Else
                ' Unchecking only turns auto resize back on; any columns retrieved earlier stay in
                ' place.
                GridEX_Avaliable.ColumnAutoResize = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking an available row adds it; double-clicking a selected row removes it.
    ''' </summary>
    Private Sub GridEX_Groups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        AddGroup()
    End Sub

    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        RemoveGroup()
    End Sub

    Private Sub AddGroup()
        Try
            Dim ProspectG As Opportunity = Nothing
            ' Each highlighted row in the available grid is handled in turn, and its Opportunity
            ' comes from the Opp column.
            For Each row As GridEXSelectedItem In Me.GridEX_Avaliable.SelectedItems
                ProspectG = CType(row.GetRow.DataRow.Row.Item("Opp"), Opportunity)
                ' An opportunity whose ID is already in the selected list is skipped.
                Dim alreadySelected As Boolean = False
                For Each Selected As DataRow In odtOppsTableSelected.Rows
                    ' A linear scan for each added row; rows in Deleted state are skipped because
                    ' their fields can't be read, and the Guid compares equal to the boxed ID
                    ' value.
                    If Selected.RowState <> DataRowState.Deleted AndAlso ProspectG.ID.Equals(Selected.Item("ID")) Then alreadySelected = True
                Next
                If Not alreadySelected Then
                    odtOppsTableSelected.Rows.Add(ProspectG.Created, ProspectG.CreateDate, ProspectG.DaysOpen, ProspectG.EditDate, ProspectG.EstimatedCloseDate, ProspectG.GrossMargin, _
                                ProspectG.LastEditor, ProspectG.LastModified, ProspectG.Name, ProspectG.OpenDate, ProspectG.Probability, ProspectG.Stage.Process.Name, ProspectG.ProductTotal, ProspectG.RecordCreator, _
                                ProspectG.RecordManager, ProspectG.Stage.ToString, ProspectG.State.ToString, ProspectG.Status.ToString, ProspectG.WeightedTotal, ProspectG.ID)
                End If
            Next

            ' Rebinding makes the selected grid show the newly added rows.
            Me.GridEX_Selected.SetDataBinding(odtOppsTableSelected, "")

            RefreshUI()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub RemoveGroup()
        Try
            ' Deletion is switched on just before Delete so the grid removes its highlighted rows
            ' from the bound table; errors go to a message box and RefreshUI still runs.
            Me.GridEX_Selected.AllowDelete = InheritableBoolean.True
            Me.GridEX_Selected.Delete()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        RefreshUI()
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddGroups.Click
        AddGroup()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        RemoveGroup()
    End Sub

    Private Sub uiBtnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddAll.Click
        Try

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        RefreshUI()
    End Sub

    Private Sub uiBtnremoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnremoveAll.Click
        Try

        Catch ex As Exception

        End Try
        RefreshUI()
    End Sub
End Class
