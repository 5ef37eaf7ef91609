' Lets the user save, list, apply, delete and clear named filters on the Janus GridEX grid passed
' to the constructor. Saved filters live in the StoredFilters collections of the grid's tables.
' PopulateFilterList collects them from every table into FilterNames as ObjectNamed pairs bound to
' the list box. UpdateUI rebuilds that list and sets the buttons from whether the root table has
' an active filter and whether any saved filters exist, so actions that change filters call it
' afterwards. Most handlers log exceptions through LogError.Write instead of raising them.
Imports Janus.Windows.GridEX
Imports Janus.Data
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities


Public Class frmFilterManage
    ''' <summary>
    ''' Replaced with a new ArrayList on every PopulateFilterList call, so references to an earlier
    ''' list go stale.
    ''' </summary>
    Public FilterNames As New ArrayList
    Private mGrid As Janus.Windows.GridEX.GridEX

    Public Sub New(ByVal Grid As Janus.Windows.GridEX.GridEX)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must be set before UpdateUI, which reads the grid's root table and tables.
        mGrid = Grid


        UpdateUI()
    End Sub

    Sub UpdateUI()
        Try
            PopulateFilterList()

            ' Save and Clear need an active root filter; Save reads its condition.
            UiBtnSave.Enabled = Not mGrid.RootTable.FilterCondition Is Nothing

            uiBtnClear.Enabled = Not mGrid.RootTable.FilterCondition Is Nothing

            ' Counts saved filters across all tables, not only the root table.
            UiBtnDelete.Enabled = Not (FilterNames.Count = 0)
            UiBtnSelect.Enabled = Not (FilterNames.Count = 0)
        Catch ex As Exception
            LogError.Write(ex, "FrmFilterManage:UpdateUI")
        End Try
    End Sub

    Public Sub PopulateFilterList()
        Try
            FilterNames = New ArrayList
            For Each Table As GridEXTable In mGrid.Tables
                For Each s As GridEXStoredFilter In Table.StoredFilters
                    ' The saved filter is the bound value; the text is its Tag and condition, e.g.
                    ' tag "Recent" shows as "Recent: " followed by the condition text.
                    FilterNames.Add(New ObjectNamed(s, s.Tag + ": " + s.FilterCondition.ToString))
                Next
            Next

            ListBoxFilters.ValueMember = "Value"
            ListBoxFilters.DisplayMember = "Name"
            ' DataSource is assigned after ValueMember and DisplayMember so the binding uses both
            ' names.
            ListBoxFilters.DataSource = FilterNames

        Catch ex As Exception
            LogError.Write(ex, "usrFilterGridEx:PopulateFilterList")
        End Try
    End Sub

    Private Sub UiBtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBtnSave.Click
        Try
            Using ocl As New frmDataEntryTextBox
            ocl.label1.Text = "Enter filter name:"
            If ocl.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim gf As New Janus.Windows.GridEX.GridEXStoredFilter
                gf.Description = mGrid.RootTable.FilterCondition.FilterCondition.ToString
                gf.Tag = ocl.TextBox1.Text.ToString
                ' A fresh GUID key keeps filters distinct even when two share the same entered
                ' name.
                gf.Key = Guid.NewGuid.ToString
                ' Cloned so later edits to the grid's live filter leave the saved one unchanged.
                gf.FilterCondition = mGrid.RootTable.FilterCondition.FilterCondition.Clone()
                mGrid.RootTable.StoredFilters.Add(gf)

                UpdateUI()
            End If
            End Using

        Catch ex As Exception
            LogError.Write(ex, "usrFilterGridEx:UiBtnSave_Click")
        End Try
    End Sub

    Private Sub UiBtnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBtnDelete.Click
        Try
            If MessageBox.Show("Are you sure you want to remove this query?", "Gallanex Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                For Each Table As GridEXTable In mGrid.Tables
                    ' Removal is tried on every table because the list item does not record which
                    ' table holds the filter.
                    Table.StoredFilters.Remove(ListBoxFilters.SelectedItem.Value)
                Next
            End If

            ' Runs whether or not the user confirmed, refreshing the list and buttons.
            UpdateUI()
        Catch ex As Exception
            LogError.Write(ex, "UiBtnDelete_Click")
        End Try
    End Sub

    Private Sub UiBtnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBtnSelect.Click
        Try
            If Not (ListBoxFilters.SelectedItem Is Nothing) Then
                ' The list is unchanged and a filter is now active, so the buttons are enabled
                ' directly without a full UpdateUI.
                mGrid.RootTable.FilterCondition = CType(ListBoxFilters.SelectedItem.Value, GridEXStoredFilter).FilterCondition
                UiBtnSave.Enabled = True
                uiBtnClear.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiBtnSelect_Click")
        End Try
    End Sub

    Private Sub ListBoxFilters_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListBoxFilters.DoubleClick
        Try
            If Not (ListBoxFilters.SelectedItem Is Nothing) Then
                ' Same effect as the Select button.
                mGrid.RootTable.FilterCondition = CType(ListBoxFilters.SelectedItem.Value, GridEXStoredFilter).FilterCondition
                UiBtnSave.Enabled = True
                uiBtnClear.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "ListBoxFilters_DoubleClick")
        End Try
    End Sub

    Private Sub uiBtnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnClear.Click
        ' With no root filter, UpdateUI disables Save and Clear.
        mGrid.RootTable.FilterCondition = Nothing
        UpdateUI()
    End Sub
End Class
