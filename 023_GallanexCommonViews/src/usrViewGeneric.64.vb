' Event handlers for the pickers in the bar's dropdown lists (show-for filter, grid layout, date
' range) and for the custom date range and column buttons. Each list handler copies the clicked
' item onto its bar item and closes the active bar editor. It then saves the choice to the entity
' preferences where one is kept and calls RefreshList. Each handler logs any exception through
' LogError instead of letting it escape.
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    Private Sub lstShowFor_Click(sender As Object, e As EventArgs) Handles lstShowFor.Click
        Try
            Application.DoEvents()
            ' With no selected item the conversion yields Nothing and ToString raises, so the
            ' Catch logs it and nothing is applied.
            Dim filestring As String = CType(CType(sender, ListBoxControl).SelectedItem, String).ToString
            bbShowFor.EditValue = filestring
            ' The key includes the tab mode, so each tab mode keeps its own show-for choice;
            ' without PreferencesEntity the choice applies only until reload.
            If Not PreferencesEntity Is Nothing Then
                PreferencesEntity.SetValue(EntityName & "." & EntityTabMode.ToString & ".Filter.showfor", filestring)

            End If

            ' Closing the active editor collapses the dropdown that hosts this list before the
            ' slower refresh runs.
            If Not BarManager.ActiveEditItemLink Is Nothing Then
                BarManager.ActiveEditItemLink.CloseEditor()
            End If
            Cursor.Current = Cursors.WaitCursor
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "lstShowFor_Click")
        End Try
    End Sub

    Private Sub lstLayouts_Click(sender As Object, e As EventArgs) Handles lstLayouts.Click
        Try
            ' The current layout is saved before the file names are updated below, so it goes to
            ' the previously active layout file.
            LayoutSaveGridEx()
            Application.DoEvents()
            ' An item "Default" becomes the file name "Default.layout".
            Dim filestring As String = CType(CType(sender, ListBoxControl).SelectedItem, String).ToString & ".layout"
            bbLayouts.EditValue = filestring
            If Not BarManager.ActiveEditItemLink Is Nothing Then
                BarManager.ActiveEditItemLink.CloseEditor()
            End If
            Cursor.Current = Cursors.WaitCursor


            ' StrPath is joined to the file name with no separator, so the chosen folder value
            ' must already end with one.
            Dim StrPath As String = String.Empty
            If Preferences.SharedPreferences Then
                StrPath = PreferencesEntity.PreferenceFolderShared
            Else
                StrPath = Preferences.PreferenceFolderLocal(EntityName)
            End If
            ' On a missing file the handler exits before the layout file names change, so the grid
            ' keeps its current layout.
            If Not System.IO.File.Exists(StrPath & filestring) Then
                Windows.Forms.MessageBox.Show("File is missing:" & vbCr & vbCr & StrPath & filestring, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Each splitter mode remembers its own layout file, and LayoutLoadGridEx then loads
            ' it.
            If Me.SplitContainerGetViewMode = GallanexEnumorators.SplitterMode.Both Then
                CurrentGridExLayoutFileNameBothView = filestring
            Else
                CurrentGridExLayoutFileNameListView = filestring
            End If


            Cursor.Current = Cursors.WaitCursor

            LayoutLoadGridEx()

            RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "lstLayouts_Click")
        End Try
    End Sub

    Private Sub lstDateRanges_Click(sender As Object, e As EventArgs) Handles lstDateRanges.Click
        Try
            Dim newDateRange As String = CType(sender, ListBoxControl).SelectedItem.ToString
            ' "Custom..." opens the custom range prompt first, then continues like any other
            ' entry.
            If newDateRange = "Custom..." Then
                CustomDateRange()
            Else
            End If
            bbDateRange.EditValue = newDateRange


            If Not BarManager.ActiveEditItemLink Is Nothing Then
                BarManager.ActiveEditItemLink.CloseEditor()
            End If

            ' The list index is mirrored into GridEX_DateRange, and that index, not the text, is
            ' what gets persisted.
            GridEX_DateRange.SelectedIndex = CType(sender, ListBoxControl).SelectedIndex

            If Not PreferencesEntity Is Nothing Then
                PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRange", GridEX_DateRange.SelectedIndex)
            End If

            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "lstDateRanges_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the list handlers, this button neither saves a preference nor refreshes here; all of
    ''' that is left to CustomDateRange.
    ''' </summary>
    Private Sub uiBtnCustomDateRange_Click(sender As Object, e As EventArgs) Handles uiBtnCustomDateRange.Click
        Try


            If Not BarManager.ActiveEditItemLink Is Nothing Then
                BarManager.ActiveEditItemLink.CloseEditor()
            End If
            CustomDateRange()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomDateRange_Click")
        End Try
    End Sub

    Private Sub uiBtnCustomizeColumns_Click(sender As Object, e As EventArgs) Handles uiBtnCustomizeColumns.Click
        Try
            If Not BarManager.ActiveEditItemLink Is Nothing Then
                BarManager.ActiveEditItemLink.CloseEditor()
            End If
            OpenDesigner("TabColumns")
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCustomizeColumns_Click")
        End Try
    End Sub

End Class
