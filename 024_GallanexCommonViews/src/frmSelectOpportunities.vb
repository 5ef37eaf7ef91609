' A Windows form lets the user pick opportunities: every opportunity from the framework is listed
' in an Available grid, and the chosen ones are collected in a Selected grid. On load, both grids
' get their columns, every opportunity is copied into a DataTable, and the list passed in through
' SelectedOpportuinities is copied into a second table with the same schema. Double-clicks and the
' Add and Remove buttons move rows between the grids. RefreshUI switches the Available grid
' between a short column layout and the full table structure.
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities

Public Class frmSelectOpportunities
    ''' <summary>
    ''' Supplied by the caller through SelectedOpportuinities and read only during Load to fill the
    ''' Selected grid.
    ''' </summary>
    Private _OpportunityList As OpportunityList
    ''' <summary>
    ''' Every opportunity the framework returns, loaded once in Load and used to fill the Available
    ''' table.
    ''' </summary>
    Private _OpportunitiesList As OpportunityList
    Private HostFramework As ActFramework
    Private HostApplication As ActApplication

    ''' <summary>
    ''' Source for the Available grid, with one row per opportunity and the Opportunity object
    ''' itself kept in the last column.
    ''' </summary>
    Private odtOppsTable As New DataTable("Opps")
    ''' <summary>
    ''' Source for the Selected grid. Load replaces it with a schema-only clone of odtOppsTable, so
    ''' both tables share the same columns.
    ''' </summary>
    Private odtOppsTableSelected As New DataTable("Opps")


    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework)

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' This must be set before the form loads, because Load reads it. If it is never set, the loop
    ''' in Load throws, the error is logged, and the Selected grid is left unbound.
    ''' </summary>
    Public WriteOnly Property SelectedOpportuinities() As OpportunityList
        Set(ByVal value As OpportunityList)
            _OpportunityList = value
        End Set
    End Property

    Private Sub frmSelectOpportunities_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' Columns are defined by hand before binding, so the Available grid first shows only
            ' Name, ProductTotal and ProductNames, and the Selected grid shows only Name.
            Dim column1 As New Janus.Windows.GridEX.GridEXColumn("Name")
            Dim column2 As Janus.Windows.GridEX.GridEXColumn
            Dim column3 As Janus.Windows.GridEX.GridEXColumn
            Dim column4 As Janus.Windows.GridEX.GridEXColumn

            column1.Caption = "Name"
            column1.DataMember = "Name"
            column1.Key = "Name"
            column1.Width = 200
            GridEX_Selected.RootTable.Columns.Add(column1)

            column2 = New Janus.Windows.GridEX.GridEXColumn("Name")
            column2.Caption = "Name"
            column2.DataMember = "Name"
            column2.Key = "Name"
            column2.Width = 200
            GridEX_Avaliable.RootTable.Columns.Add(column2)

            column4 = New Janus.Windows.GridEX.GridEXColumn("ProductTotal")
            column4.Caption = "ProductTotal"
            column4.DataMember = "ProductTotal"
            column4.Key = "ProductTotal"
            column4.Width = 75
            GridEX_Avaliable.RootTable.Columns.Add(column4)

            column3 = New Janus.Windows.GridEX.GridEXColumn("ProductNames")
            column3.Caption = "ProductNames"
            column3.DataMember = "ProductNames"
            column3.Key = "ProductNames"
            column3.Width = 100
            GridEX_Avaliable.RootTable.Columns.Add(column3)

            GridEX_Avaliable.RootTable.SortKeys.Add("Name", Janus.Windows.GridEX.SortOrder.Ascending)

            _OpportunitiesList = HostFramework.Opportunities.GetOpportunities(Nothing)

            ' The column order must match the value order in every Rows.Add call in this class,
            ' because rows are filled by position.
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
            odtOppsTable.Columns.Add("Opp", GetType(Object))

            ' Clone copies the schema but no rows, and it runs before the loop below, so the
            ' selected table starts empty.
            odtOppsTableSelected = odtOppsTable.Clone
            For Each opportunity As Opportunity In _OpportunitiesList
                ' Stage, State and Status are stored as their ToString text, and ProcessName comes
                ' from Stage.Process.Name. The final value is the Opportunity object, which
                ' AddGroup reads back.
                odtOppsTable.Rows.Add(opportunity.Created, opportunity.CreateDate, opportunity.DaysOpen, opportunity.EditDate, opportunity.EstimatedCloseDate, opportunity.GrossMargin, opportunity.LastEditor, opportunity.LastModified, opportunity.Name, opportunity.OpenDate, opportunity.Probability, opportunity.Stage.Process.Name, opportunity.ProductTotal, opportunity.RecordCreator, opportunity.RecordManager, opportunity.Stage.ToString, opportunity.State.ToString, opportunity.Status.ToString, opportunity.WeightedTotal, opportunity.ID, opportunity)
            Next opportunity

            GridEX_Avaliable.SetDataBinding(odtOppsTable, "")
            ' This has its own Try, so a failure while loading the passed-in list is logged
            ' without skipping RefreshUI.
            Try
                For Each opportunity As Opportunity In _OpportunityList
                    ' Only 20 values are passed here, so the Opp column stays empty in selected
                    ' rows, and ID is what identifies them.
                    odtOppsTableSelected.Rows.Add(opportunity.Created, opportunity.CreateDate, opportunity.DaysOpen, opportunity.EditDate, opportunity.EstimatedCloseDate, opportunity.GrossMargin, opportunity.LastEditor, opportunity.LastModified, opportunity.Name, opportunity.OpenDate, opportunity.Probability, opportunity.Stage.Process.Name, opportunity.ProductTotal, opportunity.RecordCreator, opportunity.RecordManager, opportunity.Stage.ToString, opportunity.State.ToString, opportunity.Status.ToString, opportunity.WeightedTotal, opportunity.ID)
                Next opportunity
                GridEX_Selected.SetDataBinding(odtOppsTableSelected, "")
            Catch ex As Exception
                LogError.Write(ex, "frmSelectGroupCompany_Load:load attached opportunities")
            End Try
            RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_Load")
        End Try

    End Sub

    Private Sub uichkAllFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uichkAllFields.CheckedChanged
        RefreshUI()
    End Sub
    Private Sub RefreshUI()
        Try


            ' RetrieveStructure rebuilds the columns from the bound table, so all 21 fields
            ' appear, and auto-resize is turned off so they keep their own widths. Unchecking only
            ' turns auto-resize back on, and the column set stays as it is.
            If uichkAllFields.Checked = True Then
                GridEX_Avaliable.RootTable.Columns.Clear()
                GridEX_Avaliable.RetrieveStructure()
                GridEX_Avaliable.ColumnAutoResize = False

            Else
                GridEX_Avaliable.ColumnAutoResize = True
            End If


        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try

    End Sub

    Private Sub GridEX_Groups_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        AddGroup()
    End Sub

    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        RemoveGroup()
    End Sub

    ''' <summary>
    ''' Appends each highlighted Available row to the selected table, rebuilt from its stored
    ''' Opportunity. For example, if the selected table holds IDs A and B and the user highlights A
    ''' and C, only C is added, leaving three rows.
    ''' </summary>
    Private Sub AddGroup()

        Try
            Dim opp As Opportunity = Nothing

            For Each gridItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                ' The row is rebuilt from the stored Opportunity rather than copied. An
                ' opportunity whose ID is already in the selected list is skipped.
                opp = gridItem.GetRow.DataRow.Row.Item("Opp")
                Dim alreadySelected As Boolean = False
                For Each row As DataRow In odtOppsTableSelected.Rows
                    ' Deleted rows are skipped, because reading Item on a row in the Deleted state
                    ' throws in ADO.NET.
                    If row.RowState <> DataRowState.Deleted AndAlso opp.ID.Equals(row.Item("ID")) Then alreadySelected = True
                Next
                If Not alreadySelected Then
                    odtOppsTableSelected.Rows.Add(opp.Created, opp.CreateDate, opp.DaysOpen, opp.EditDate, opp.EstimatedCloseDate, opp.GrossMargin, opp.LastEditor, opp.LastModified, opp.Name, opp.OpenDate, opp.Probability, opp.Stage.Process.Name, _
                                                  opp.ProductTotal, opp.RecordCreator, opp.RecordManager, opp.Stage.ToString, opp.State.ToString, opp.Status.ToString, opp.WeightedTotal, opp.ID)
                End If
            Next

            ' The grid is rebound after the loop so it picks up all the appended rows at once.
            GridEX_Selected.SetDataBinding(odtOppsTableSelected, "")
            RefreshUI()
        Catch ex As Exception
            ' Errors here are shown to the user instead of being logged as they are in Load.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the current selection of the Selected grid through the grid itself, so the rows
    ''' leave the bound table. AllowDelete is set first because Delete depends on it.
    ''' </summary>
    Private Sub RemoveGroup()
        Try
            Me.GridEX_Selected.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            GridEX_Selected.Delete()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' This runs whether or not the delete succeeded.
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Follows the same path as double-clicking the Available grid.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddGroups.Click
        AddGroup()
    End Sub

    ''' <summary>
    ''' Follows the same path as double-clicking the Selected grid.
    ''' </summary>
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
