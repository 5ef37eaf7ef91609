' Manages saved filters for a GridEX grid and mirrors a filter dock panel and the grid's filter
' mode in two checkboxes. The constructor stores the panel and grid, then calls UpdateUI. UpdateUI
' rebuilds the filter list from every table's stored filters and enables buttons from the root
' table's current filter condition. Save, delete and clear all end by calling UpdateUI, so the
' list and buttons follow the grid's state. Select and double-click apply a stored filter's
' condition to the root table. Errors are logged rather than raised, except in the clear handler.
Imports System.Windows.Forms
Imports System.Drawing
Public Class frmFilterManage

    ''' <summary>
    ''' Each PopulateFilterList call replaces this with a new list of ObjectNamed pairs, each
    ''' holding a stored filter and its display text; the list box is bound to it.
    ''' </summary>
    Public FilterNames As New ArrayList
    Dim mGrid As Janus.Windows.GridEX.GridEX
    Dim mPanel As Janus.Windows.UI.Dock.UIPanelBase

    Public Sub New(ByVal uiPanelFilter As Janus.Windows.UI.Dock.UIPanelBase, ByVal Grid As Janus.Windows.GridEX.GridEX)
        MyBase.New()
        InitializeComponent()
        mPanel = uiPanelFilter
        mGrid = Grid
        UpdateUI()
    End Sub

    Public Sub UpdateUI()
        Try
            PopulateFilterList()

            ' Save and Clear need an active root-table filter. After Clear sets it to Nothing,
            ' both buttons are disabled.
            UiBtnSave.Enabled = Not mGrid.RootTable.FilterCondition Is Nothing

            uiBtnClear.Enabled = Not mGrid.RootTable.FilterCondition Is Nothing

            UiBtnDelete.Enabled = FilterNames.Count <> 0
            UiBtnSelect.Enabled = FilterNames.Count <> 0

            ' The handlers are detached while the checkboxes are synced. Otherwise setting Checked
            ' here would fire uiChkFilterPanel_CheckedChanged, which toggles mPanel.Closed and so
            ' undoes the state just read.
            RemoveHandler uiChkFilterPanel.CheckedChanged, AddressOf uiChkFilterPanel_CheckedChanged
            RemoveHandler uiChkFilterRow.CheckedChanged, AddressOf ioChkFilterRow_CheckedChanged

            If mPanel.Closed Then
                uiChkFilterPanel.Checked = False
            Else
                uiChkFilterPanel.Checked = True
            End If

            ' Only Automatic filter mode checks the box; any other mode unchecks it.
            If mGrid.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                uiChkFilterRow.Checked = True
            Else
                uiChkFilterRow.Checked = False
            End If

            AddHandler uiChkFilterPanel.CheckedChanged, AddressOf uiChkFilterPanel_CheckedChanged
            AddHandler uiChkFilterRow.CheckedChanged, AddressOf ioChkFilterRow_CheckedChanged
        Catch ex As Exception
            LogError.Write(ex, "FrmFilterManage:UpdateUI")
        End Try

    End Sub

#Region " Filters "

    Public Sub PopulateFilterList()
        Try
            FilterNames = New ArrayList
            ' Filters are gathered from every table, not just the root. Each entry's text is the
            ' filter's Tag (the name entered on save), then ": ", then its condition text.
            For Each table As Janus.Windows.GridEX.GridEXTable In mGrid.Tables
                For Each filter As Janus.Windows.GridEX.GridEXStoredFilter In table.StoredFilters
                    FilterNames.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(filter, filter.Tag + ": " + filter.FilterCondition.ToString()))
                Next
            Next

            ListBoxFilters.ValueMember = "Value"
            ListBoxFilters.DisplayMember = "Name"
            ' A new list is assigned on every rebuild, so the box reloads. An ArrayList raises no
            ' change notifications of its own.
            ListBoxFilters.DataSource = FilterNames
        Catch ex As Exception
            LogError.Write(ex, "usrFilterGridEx:PopulateFilterList")
        End Try
    End Sub

    Private Sub UiBtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBtnSave.Click
        Try
            Using frmDataEntryTextBox As New Gallanex.Common.Utilities.frmDataEntryTextBox
            frmDataEntryTextBox.label1.Text = "Enter filter name:"

            If frmDataEntryTextBox.ShowDialog() = DialogResult.OK Then
                Dim filter As New Janus.Windows.GridEX.GridEXStoredFilter
                ' A clone of the live condition is stored, so later edits to the grid's filter do
                ' not change the saved one.
                filter.Description = mGrid.RootTable.FilterCondition.FilterCondition.ToString()
                filter.Tag = frmDataEntryTextBox.TextBox1.Text.ToString()
                ' A fresh GUID key keeps two filters saved under the same name as separate
                ' entries.
                filter.Key = Guid.NewGuid.ToString()
                filter.FilterCondition = mGrid.RootTable.FilterCondition.FilterCondition.Clone()

                mGrid.RootTable.StoredFilters.Add(filter)

                UpdateUI()
            End If
            End Using

        Catch ex As Exception
            LogError.Write(ex, "usrFilterGridEx:UiBtnSave_Click")
        End Try
    End Sub
#End Region

    Private Sub uiChkFilterPanel_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not mPanel Is Nothing Then
                ' This toggles rather than copying Checked, so it depends on UpdateUI having put
                ' the checkbox and panel in step.
                mPanel.Closed = Not mPanel.Closed
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiChkFilterPanel_CheckedChanged")
        End Try
    End Sub

    Private Sub ioChkFilterRow_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
        Catch ex As Exception
            LogError.Write(ex, "ioChkFilterRow_CheckedChanged")
        End Try
    End Sub

    Private Sub UiBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnDelete.Click
        Try
            If MessageBox.Show("Are you sure you want to remove this query?", "Gallanex Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                For Each table As Janus.Windows.GridEX.GridEXTable In mGrid.Tables
                    ' UpdateUI below runs even when the user answers No.
                    table.StoredFilters.Remove(ListBoxFilters.SelectedItem.Value)
                Next
            End If

            UpdateUI()
        Catch ex As Exception
            LogError.Write(ex, "UiBtnDelete_Click")
        End Try
    End Sub

    Private Sub UiBtnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBtnSelect.Click
        Try
            If Not ListBoxFilters.SelectedItem Is Nothing Then
                ' The stored condition object itself is applied, not a copy. Save and Clear are
                ' enabled without rebuilding the list.
                mGrid.RootTable.FilterCondition = CType(ListBoxFilters.SelectedItem.Value, Janus.Windows.GridEX.GridEXStoredFilter).FilterCondition
                UiBtnSave.Enabled = True
                uiBtnClear.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiBtnSelect_Click")
        End Try
    End Sub

    Private Sub ListBoxFilters_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListBoxFilters.DoubleClick
        Try
            If Not ListBoxFilters.SelectedItem Is Nothing Then
                mGrid.RootTable.FilterCondition = CType(ListBoxFilters.SelectedItem.Value, Janus.Windows.GridEX.GridEXStoredFilter).FilterCondition
                UiBtnSave.Enabled = True
                uiBtnClear.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "ListBoxFilters_DoubleClick")
        End Try
    End Sub

    Private Sub uiBtnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnClear.Click
        ' There is no Try block here. UpdateUI then disables Save and Clear because the condition
        ' is now Nothing.
        mGrid.RootTable.FilterCondition = Nothing
        UpdateUI()
    End Sub
End Class
