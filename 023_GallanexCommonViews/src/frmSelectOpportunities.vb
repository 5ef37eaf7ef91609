' Lets the user choose opportunities by moving them from a grid of every opportunity in the host
' framework into a grid of chosen ones. The load handler builds a DataTable of opportunity fields
' and fills it from the framework. It then clones that table's columns for the chosen table and
' seeds it from any list assigned through SelectedOpportuinities beforehand. Double-clicks and
' buttons add or remove chosen rows, and RefreshUI reshapes the available grid's columns after
' each change. Reading SelectedOpportuinities turns the IDs left in the chosen table back into an
' OpportunityList.
Imports Act.Framework
Imports Act.UI
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Public Class frmSelectOpportunities
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Holds the list assigned before loading, which seeds the chosen grid, and is overwritten with
    ''' a freshly built list each time the getter runs.
    ''' </summary>
    Private _OpportunityList As Act.Framework.Opportunities.OpportunityList
    ''' <summary>
    ''' Every opportunity from the framework; each one is also stored in the Opp column of the
    ''' available table so AddGroup can read it back.
    ''' </summary>
    Private _OpportunitiesList As Act.Framework.Opportunities.OpportunityList
    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication
    Private odtOppsTable As New DataTable("Opps")
    ''' <summary>
    ''' Replaced during load by a column clone of odtOppsTable; until then it has no rows, so
    ''' reading the selection before load yields an empty list.
    ''' </summary>
    Private odtOppsTableSelected As New DataTable("Opps")



    ''' <summary>
    ''' The checkbox handler is wired after InitializeComponent, since the checkbox only exists once
    ''' the designer code has created it.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework


        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        AddHandler uichkAllFields.CheckedChanged, AddressOf Me.uichkAllFields_CheckedChanged

    End Sub

    Public Property SelectedOpportuinities() As Act.Framework.Opportunities.OpportunityList
        Get

            ' The upper bound is Count - 1, so three rows give indexes 0 to 2 and no rows give an
            ' empty array.
            Dim idArray(odtOppsTableSelected.Rows.Count - 1) As Guid
            Dim idx As Integer
            Dim oDr As DataRow
            For Each oDr In odtOppsTableSelected.Rows
                ' Only the ID column is read, because the Opp column is not filled in chosen rows.
                idArray(idx) = New Guid(oDr("ID").ToString())
                idx += 1
            Next

            _OpportunityList = Gallanex.Common.Classes.Opportunities.GetOpportunityListByGuids(HostFramework, idArray)

            Return _OpportunityList
        End Get
        Set(ByVal value As Act.Framework.Opportunities.OpportunityList)
            ' Must be set before the form loads, because the load handler copies this list into
            ' the chosen table only once.
            _OpportunityList = value
        End Set
    End Property


    Private Sub frmSelectOpportunities_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' setup columns for the selected gridex
            Dim gcNameColumnSel As New Janus.Windows.GridEX.GridEXColumn("Name", Janus.Windows.GridEX.ColumnType.Text)
            gcNameColumnSel.Caption = "Name"
            gcNameColumnSel.DataMember = "Name"
            gcNameColumnSel.Key = "Name"
            gcNameColumnSel.Width = 200
            GridEX_Selected.RootTable.Columns.Add(gcNameColumnSel)

            Dim gcNameColumnAvail As New Janus.Windows.GridEX.GridEXColumn("Name", Janus.Windows.GridEX.ColumnType.Text)
            gcNameColumnAvail.Caption = "Name"
            gcNameColumnAvail.DataMember = "Name"
            gcNameColumnAvail.Key = "Name"
            gcNameColumnAvail.Width = 200
            GridEX_Avaliable.RootTable.Columns.Add(gcNameColumnAvail)


            Dim gcProductTotal As New Janus.Windows.GridEX.GridEXColumn("ProductTotal", Janus.Windows.GridEX.ColumnType.Text)
            gcProductTotal.Caption = "ProductTotal"
            gcProductTotal.DataMember = "ProductTotal"
            gcProductTotal.Key = "ProductTotal"
            gcProductTotal.Width = 75
            GridEX_Avaliable.RootTable.Columns.Add(gcProductTotal)

            Dim gcProductNames As New Janus.Windows.GridEX.GridEXColumn("ProductNames", Janus.Windows.GridEX.ColumnType.Text)
            gcProductNames.Caption = "ProductNames"
            gcProductNames.DataMember = "ProductNames"
            gcProductNames.Key = "ProductNames"
            gcProductNames.Width = 100
            GridEX_Avaliable.RootTable.Columns.Add(gcProductNames)

            GridEX_Avaliable.RootTable.SortKeys.Add("Name", Janus.Windows.GridEX.SortOrder.Ascending)


            ' Nothing is typed as a SortCriteria array so the call binds to the overload that
            ' takes one.
            _OpportunitiesList = HostFramework.Opportunities.GetOpportunities(CType(Nothing, SortCriteria()))


            ' Setup structure in master one
            odtOppsTable.Columns.Add("Created", GetType(System.DateTime))
            odtOppsTable.Columns.Add("CreateDate", GetType(System.DateTime))
            odtOppsTable.Columns.Add("DaysOpen", GetType(System.Int32))
            odtOppsTable.Columns.Add("EditDate", GetType(System.DateTime))
            odtOppsTable.Columns.Add("EstimatedCloseDate", GetType(System.DateTime))
            odtOppsTable.Columns.Add("GrossMargin", GetType(System.Decimal))
            odtOppsTable.Columns.Add("LastEditor", GetType(System.String))
            odtOppsTable.Columns.Add("LastModified", GetType(System.DateTime))
            odtOppsTable.Columns.Add("Name", GetType(System.String))
            odtOppsTable.Columns.Add("OpenDate", GetType(System.DateTime))
            odtOppsTable.Columns.Add("Probability", GetType(System.Int32))
            odtOppsTable.Columns.Add("ProcessName", GetType(System.String))
            odtOppsTable.Columns.Add("ProductTotal", GetType(System.Decimal))
            odtOppsTable.Columns.Add("RecordCreator", GetType(System.String))
            odtOppsTable.Columns.Add("RecordManager", GetType(System.String))
            odtOppsTable.Columns.Add("Stage", GetType(System.String))
            odtOppsTable.Columns.Add("State", GetType(System.String))
            odtOppsTable.Columns.Add("Status", GetType(System.String))
            odtOppsTable.Columns.Add("WeightedTotal", GetType(System.Decimal))
            odtOppsTable.Columns.Add("ID", GetType(System.Guid))
            odtOppsTable.Columns.Add("Opp", GetType(System.Object))

            ' copy stucture in selected one
            odtOppsTableSelected = odtOppsTable.Clone


            Dim oOpp As Act.Framework.Opportunities.Opportunity

            For Each oOpp In _OpportunitiesList
                ' Values are matched to columns by position, so this array must follow the column
                ' order added above; the trailing oOpp fills the Opp column.
                odtOppsTable.Rows.Add(New Object() {oOpp.Created, oOpp.CreateDate, oOpp.DaysOpen, oOpp.EditDate, oOpp.EstimatedCloseDate, _
                            oOpp.GrossMargin, oOpp.LastEditor, oOpp.LastModified, oOpp.Name, oOpp.OpenDate, oOpp.Probability, _
                            oOpp.Stage.Process.Name, oOpp.ProductTotal, oOpp.RecordCreator, oOpp.RecordManager, oOpp.Stage.ToString, _
                            oOpp.State.ToString, oOpp.Status.ToString, oOpp.WeightedTotal, oOpp.ID, oOpp})
            Next

            GridEX_Avaliable.SetDataBinding(odtOppsTable, "")

            ' The inner Try logs a failure while seeding the chosen list on its own, so the
            ' available grid stays bound and RefreshUI still runs.
            Try
                ' load the selected company oppportunities in the selected
                If Not _OpportunityList Is Nothing Then


                    For Each oOpp In _OpportunityList
                        ' Twenty values for twenty-one columns, so the Opp column is left empty in
                        ' these rows.
                        odtOppsTableSelected.Rows.Add(New Object() {oOpp.Created, oOpp.CreateDate, oOpp.DaysOpen, oOpp.EditDate, _
                            oOpp.EstimatedCloseDate, oOpp.GrossMargin, oOpp.LastEditor, oOpp.LastModified, oOpp.Name, oOpp.OpenDate, _
                            oOpp.Probability, oOpp.Stage.Process.Name, oOpp.ProductTotal, oOpp.RecordCreator, _
                            oOpp.RecordManager, oOpp.Stage.ToString, oOpp.State.ToString, oOpp.Status.ToString, oOpp.WeightedTotal, oOpp.ID})
                    Next

                    ' The chosen grid is bound here only when a list was assigned; otherwise
                    ' AddGroup binds it on the first add.
                    GridEX_Selected.SetDataBinding(odtOppsTableSelected, "")
                End If


            Catch ex As Exception
                LogError.Write(ex, "frmSelectGroupCompany_Load:load attached opportunities")

            End Try

            RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_Load")
        End Try


    End Sub


    Private Sub uichkAllFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI()
    End Sub

    Private Sub RefreshUI()
        Try


            If uichkAllFields.Checked = True Then

                ' Clearing and then calling RetrieveStructure swaps the three hand-built columns
                ' for one per DataTable column, and auto-resize is turned off so each column keeps
                ' its own width.
                GridEX_Avaliable.RootTable.Columns.Clear()
                GridEX_Avaliable.RetrieveStructure()
                GridEX_Avaliable.ColumnAutoResize = False

            Else

                ' Unchecking only turns auto-resize back on; the columns currently in the grid are
                ' kept as they are.
                GridEX_Avaliable.ColumnAutoResize = True

            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try
    End Sub

    Private Sub GridEX_Groups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        AddGroup()

    End Sub

    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        RemoveGroup()
    End Sub

    Private Sub AddGroup()

        Try
            Dim oOpp As Act.Framework.Opportunities.Opportunity = Nothing

            For Each gRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                ' The Opportunity object comes from the Opp column of the underlying DataRow, not
                ' from the grid cells.
                oOpp = CType(gRow.GetRow.DataRow.Row("Opp"), Act.Framework.Opportunities.Opportunity)

                ' An opportunity whose ID is already in the selected list is skipped.
                Dim alreadySelected As Boolean = False
                For Each oRow As DataRow In odtOppsTableSelected.Rows
                    ' RowState is tested first so AndAlso never reads the ID of a row removed
                    ' through the chosen grid, whose current values can't be read. Example: with A
                    ' already chosen, selecting A and B adds only B.
                    If oRow.RowState <> DataRowState.Deleted AndAlso oOpp.ID.Equals(oRow.Item("ID")) Then alreadySelected = True
                Next
                If Not alreadySelected Then
                    odtOppsTableSelected.Rows.Add(New Object() {oOpp.Created, oOpp.CreateDate, oOpp.DaysOpen, oOpp.EditDate, oOpp.EstimatedCloseDate, _
                                oOpp.GrossMargin, oOpp.LastEditor, oOpp.LastModified, oOpp.Name, oOpp.OpenDate, oOpp.Probability, _
                                oOpp.Stage.Process.Name, oOpp.ProductTotal, oOpp.RecordCreator, oOpp.RecordManager, oOpp.Stage.ToString, _
                                oOpp.State.ToString, oOpp.Status.ToString, oOpp.WeightedTotal, oOpp.ID})
                End If
            Next

            ' Rebinding after the loop makes the chosen grid show the new rows, and binds it for
            ' the first time if load did not.
            GridEX_Selected.SetDataBinding(odtOppsTableSelected, "")

            RefreshUI()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.ToString)

        End Try
    End Sub
    Private Sub RemoveGroup()

        Try
            ' Deleting is enabled just before the call; Delete acts on the rows selected in the
            ' chosen grid and so removes them from odtOppsTableSelected.
            GridEX_Selected.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            GridEX_Selected.Delete()

        Catch ex As Exception

            System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try

        ' Placed outside the Try, so the layout refresh runs even after an error.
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
            System.Windows.Forms.MessageBox.Show(ex.ToString)

        End Try

        ' Only the available grid's layout is refreshed here; neither table changes.
        RefreshUI()
    End Sub

    Private Sub uiBtnremoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnremoveAll.Click
        Try

        Catch ex As Exception
        End Try

        RefreshUI()
    End Sub
End Class
