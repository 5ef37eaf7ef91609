' Lets the user save the grid's current filter under a name, reapply a stored filter, delete one,
' or clear the active filter. Every action works on the grid passed to the constructor. UpdateUI
' rebuilds the list from the stored filters of every table in that grid and then sets which
' buttons are enabled, so handlers that change stored filters call it afterwards.
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Public Class frmFilterManage

    ''' <summary>
    ''' Replaced with a new list on each PopulateFilterList call and bound to the list box, so its
    ''' count matches what the list box shows.
    ''' </summary>
    Public FilterNames As New ArrayList
    Dim mGrid As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' InitializeComponent and the mGrid assignment must both come before UpdateUI, which reads the
    ''' controls and the grid.
    ''' </summary>
    Public Sub New(ByVal Grid As Janus.Windows.GridEX.GridEX)
        MyBase.New()
        InitializeComponent()
        mGrid = Grid
        UpdateUI()
    End Sub

    ''' <summary>
    ''' Save and Clear need an active root filter; Delete and Select need at least one stored
    ''' filter, counted after the list is rebuilt.
    ''' </summary>
    Public Sub UpdateUI()
        Try
            PopulateFilterList()
            Me.UiBtnSave.Enabled = Me.mGrid.RootTable.FilterCondition IsNot Nothing
            Me.uiBtnClear.Enabled = Me.mGrid.RootTable.FilterCondition IsNot Nothing
            Me.UiBtnDelete.Enabled = (Not Me.FilterNames.Count = 0)
            Me.UiBtnSelect.Enabled = (Not Me.FilterNames.Count = 0)

        Catch ex As Exception
            LogError.Write(ex, "FrmFilterManage:UpdateUI")
        End Try
    End Sub


    Public Sub PopulateFilterList()

        Try
            FilterNames = New ArrayList
            For Each table As GridEXTable In mGrid.Tables
                For Each Filter As GridEXStoredFilter In table.StoredFilters
                    ' A filter tagged "Open" shows as "Open: " followed by its condition text,
                    ' with the stored filter object behind it as the value.
                    FilterNames.Add(New ObjectNamed(Filter, Filter.Tag + ": " + Filter.FilterCondition.ToString))
                Next
            Next
            ' Each ObjectNamed entry exposes Value and Name members, which the list box reads for
            ' the value and the display text.
            ListBoxFilters.ValueMember = "Value"
            ListBoxFilters.DisplayMember = "Name"
            ListBoxFilters.DataSource = FilterNames
        Catch ex As Exception
            LogError.Write(ex, "usrFilterGridEx:PopulateFilterList")
        End Try
    End Sub

    Private Sub UiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSave.Click
        Try
            Using Box As New frmDataEntryTextBox
            Box.label1.Text = "Enter filter name:"
            ' Nothing is stored unless the dialog returns OK.
            If Box.ShowDialog = DialogResult.OK Then
                Dim FilterServ As New GridEXStoredFilter
                FilterServ.Description = Me.mGrid.RootTable.FilterCondition.FilterCondition.ToString
                FilterServ.Tag = Box.TextBox1.Text.ToString
                ' A fresh GUID gives each stored filter a distinct key, even when two filters
                ' share a name.
                FilterServ.Key = Guid.NewGuid.ToString
                FilterServ.FilterCondition = Me.mGrid.RootTable.FilterCondition.FilterCondition.Clone
                Me.mGrid.RootTable.StoredFilters.Add(FilterServ)
                UpdateUI()
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "usrFilterGridEx:UiBtnSave_Click")
        End Try
    End Sub

    Private Sub UiBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnDelete.Click
        Try

            If MessageBox.Show("Are you sure you want to remove this query?", "Gallanex Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' Removal runs on every table because the list gathers filters from all of them.
                For Each table As GridEXTable In mGrid.Tables
                    table.StoredFilters.Remove(Me.ListBoxFilters.SelectedItem.Value)
                Next

            End If
            ' Runs even when the user answers No.
            UpdateUI()
        Catch ex As Exception
            LogError.Write(ex, "UiBtnDelete_Click")
        End Try

    End Sub

    Private Sub UiBtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSelect.Click
        Try
            ' Reapplying a filter leaves the stored list unchanged, so only Save and Clear are
            ' switched on here.
            If Me.ListBoxFilters.SelectedItem IsNot Nothing Then
                mGrid.RootTable.FilterCondition = CType(ListBoxFilters.SelectedItem.Value, GridEXStoredFilter).FilterCondition
                Me.UiBtnSave.Enabled = True
                Me.uiBtnClear.Enabled = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "UiBtnSelect_Click")
        End Try
    End Sub

    Private Sub ListBoxFilters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxFilters.DoubleClick
        Try
            If Me.ListBoxFilters.SelectedItem IsNot Nothing Then
                mGrid.RootTable.FilterCondition = CType(ListBoxFilters.SelectedItem.Value, GridEXStoredFilter).FilterCondition
                Me.UiBtnSave.Enabled = True
                Me.uiBtnClear.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "ListBoxFilters_DoubleClick")
        End Try
    End Sub

    Private Sub uiBtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClear.Click
        ' With no active filter, UpdateUI turns off Save and Clear.
        mGrid.RootTable.FilterCondition = Nothing
        UpdateUI()
    End Sub

End Class
