Imports System.Windows.Forms

' Written from its callers (DoDefaultAction, InitializeNewComponent), as no folder holds this version's.
Partial Public Class CustomTableDesigner

    ''' <summary>
    ''' The component's settings dialog: frmSelectCustomTable over the component's custom table and its display
    ''' options (the properties the dialog and the components share); OK writes them to the component and saves its
    ''' preferences.
    ''' </summary>
    Private Sub ShowConfigDialog()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim Component As Object = Me.Component
            Using Dialog As New frmSelectCustomTable(Act.UI.ActApplication.Instance, Component.GetACTFramework, Component.EntityName)
            Dialog.EntityDashboardMode = Component.EntityDashboardMode
            Dialog.ShowToolbar = Component.ShowToolbar
            Dialog.ShowQuery = Component.ShowQuery
            Dialog.ShowPanels = Component.ShowPanels
            Dialog.ShowTotalRow = Component.ShowTotalRow
            If Dialog.ShowDialog(DashboardControl.FindForm) <> DialogResult.OK Then Exit Sub
            Component.EntityDashboardMode = Dialog.EntityDashboardMode
            Component.ShowToolbar = Dialog.ShowToolbar
            Component.ShowQuery = Dialog.ShowQuery
            Component.ShowPanels = Dialog.ShowPanels
            Component.ShowTotalRow = Dialog.ShowTotalRow
            Component.EntityName = Dialog.SelectedCustomTable
            If TypeOf Component Is DashboardComponentDIT Then
                CType(Component, DashboardComponentDIT).SavePreferences()
            ElseIf TypeOf Component Is DashboardComponentDITChart Then
                CType(Component, DashboardComponentDITChart).SavePreferences()
            ElseIf TypeOf Component Is DashboardComponentDITPivotGrid Then
                CType(Component, DashboardComponentDITPivotGrid).SavePreferences()
            ElseIf TypeOf Component Is DashboardComponent6by6 Then
                CType(Component, DashboardComponent6by6).SavePreferences()
            End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Error in the dashboard settings: " & vbCr & vbCr & ex.Message, "Dashboard Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
