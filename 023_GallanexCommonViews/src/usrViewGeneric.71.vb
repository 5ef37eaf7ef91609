' Runs list commands for a generic entity view: it attaches the grid's current activity to a
' project, removes project relations from the selected activity rows, and bulk replaces or swaps
' field values on custom sub-entity rows. The commands suspend host layout and the contacts'
' ancillary field events, then read rows from usrGridExGeneric.GridEX. Each record row is mapped
' to an activity or an entity through GetActivity or GetCustomSubEntity, and the change is
' written. Replace and swap detach the host application and grid handlers while they write, then
' reattach them and call RefreshList. Any batch of more than five rows shows a frmProgressBar that
' steps once per record row.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.UI

Imports DevExpress.XtraEditors.Controls
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo.CalendarPopup
Imports Act.UI.Linking.IUriHandler
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.UI.Linking
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraEditors


Partial Public Class usrViewGeneric
    Inherits UserControl

#Region " Member Variables "

#End Region

#Region " HostApp member Variables "

#End Region

#Region " Properties "

    ''' <summary>
    ''' Manager for the sub-entity type listed in the grid. FieldSwap always passes it to its dialog
    ''' form, and FieldReplace does so for tables other than the note tables. It is declared
    ''' WithEvents, so handlers can attach to its events.
    ''' </summary>
    Private WithEvents EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    ''' <summary>
    ''' Project sub-entity manager. It is handed to TrackActivityIntoProject. When it is Nothing,
    ''' AttachToProjectUnattach stops after the selection check and changes nothing.
    ''' </summary>
    Friend WithEvents EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
#End Region

#Region "  Project/Activities "

    ''' <summary>
    ''' Tracks a single activity into a project: the one behind the grid's current row, even when
    ''' several rows are selected. The list is refreshed only when TrackActivityIntoProject returns
    ''' True. Exceptions are logged, not shown to the user.
    ''' </summary>
    Friend Sub AttachToActivityProject()
        Dim vaActivity As Act.Framework.Activities.Activity

        Try
            ' Layout and ancillary field events are suspended for the whole command and resumed in
            ' the Finally block.
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()
            ' An empty selection only shows a notice, yet the Finally block still resumes layout
            ' and field events.
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The preference key is built per database, so a current database named Sales
                ' reads "Sales.ActivityTracking.Switch". Any value other than "TRUE" skips
                ' tracking silently.
                If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                    vaActivity = Nothing
                    ' GetRow with no index gives the current row. The activity found there,
                    ' possibly Nothing, is passed on unchanged.
                    vaActivity = Me.GetActivity(Me.usrGridExGeneric.GridEX.GetRow)
                    If Gallanex.Common.Classes.CustomSubEntityRelations.TrackActivityIntoProject(HostApplication, HostFramework, EntityDataMode, vaActivity, EntityManagerProject, Preferences,
                        Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.ProjectManagement) Then
                        RefreshList()
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "AttachToActivityProject")
        Finally
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the project relation row of every selected record row
    ''' that maps to an activity. The list is refreshed only after the loop finishes.
    ''' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter cancels.
    ''' </summary>
    Friend Sub AttachToProjectUnattach()
        Dim psPrompt As String

        Try
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a single appointment from the schedule.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If Not Me.EntityManagerProject Is Nothing Then
                    psPrompt = "Unattach this activity?"
                    ' The prompt changes with the selection size, e.g. three selected rows give
                    ' "Unattach these 3 activities?".
                    If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 1 Then
                        psPrompt = "Unattach these " + Me.usrGridExGeneric.GridEX.SelectedItems.Count.ToString + " activities?"
                    End If
                    If MessageBox.Show(psPrompt, "I-Tasks/Activities", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' Maximum counts every selected item, but steps occur only for record
                        ' rows, so selected group rows keep the bar short of full.
                        If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                            Me.oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                            Me.oProgressBar.Text = "I-Tasks/Activities: Attaching"
                            Me.oProgressBar.Visible = True
                            Me.oProgressBar.ProgressBar1.Value = 0
                            Me.oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                            Me.oProgressBar.Show()
                            Me.oProgressBar.Refresh()
                        End If

                        Dim vaActivity As Activity = Nothing
                        Dim vpCursorCurrent As Cursor
                        ' The cursor in effect is saved here and restored in the inner Finally, so
                        ' it comes back even if a deletion throws.
                        vpCursorCurrent = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor

                        Try
                            For Each vrItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                                If vrItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                                    ' oProgressBar is a field that can still reference a form
                                    ' closed by an earlier command, so the Visible check keeps a
                                    ' closed bar from being stepped.
                                    If Not Me.oProgressBar Is Nothing Then
                                        If Me.oProgressBar.Visible Then Me.oProgressBar.ProgressBar1.PerformStep()
                                    End If

                                    vaActivity = Nothing
                                    ' A row that yields no activity is skipped without a message.
                                    vaActivity = Me.GetActivity(vrItem.GetRow)
                                    If Not vaActivity Is Nothing Then
                                        Gallanex.Common.Classes.CustomSubEntityRelations.DeleteRelationRow(HostFramework, EntityDataMode.WriteMode, vaActivity)
                                    End If
                                End If
                            Next
                        Finally
                            ' The bar is closed here even on failure. The exception then reaches
                            ' the outer Catch and is logged, and RefreshList is skipped.
                            If Not Me.oProgressBar Is Nothing Then
                                Me.oProgressBar.Close()
                            End If
                            Cursor.Current = vpCursorCurrent
                        End Try

                        RefreshList()
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "AttachToProjectUnattach")
        Finally
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        End Try
    End Sub

#End Region

#Region " Replace/Swap "

    ''' <summary>
    ''' Sets one chosen field to one value, either on the selected rows or on every grid row. The
    ''' dialog depends on the host table: notes text uses the framework-based constructor, the note
    ''' table gets no dialog and nothing is written, and any other table gets a form built from
    ''' EntityManager.
    ''' </summary>
    Private Sub FieldReplace()
        Dim pvForm As Gallanex.Common.Classes.frmReplace
        Dim vpCursor As Cursor

        Try
            HostApplication.SuspendLayout()

            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            Select Case Me.HostTableName
                Case Gallanex.Common.Classes.ACTData.ACTTableName.NotesText
                    pvForm = New Gallanex.Common.Classes.frmReplace(HostFramework, True, False)
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Note
                    pvForm = Nothing
                Case Else
                    pvForm = New Gallanex.Common.Classes.frmReplace(HostFramework, EntityManager)
            End Select

            ' AndAlso keeps ShowDialog from being called when no dialog was created. A cancelled
            ' dialog leaves handlers and data untouched.
            If Not pvForm Is Nothing AndAlso pvForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Handlers are detached before any write and reattached further down, both after
                ' success and after a logged failure.
                RemoveHostAppplicationHandlers()
                RemoveGridEXHandlers()
                Try

                    ' If no field was chosen, nothing is written, but handlers are still cycled
                    ' and the list refreshed.
                    If Not pvForm.FieldDescriptor Is Nothing Then

                        vpCursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor

                        ' The dialog's checkbox picks the scope. Only the all-rows path asks for
                        ' confirmation, and there Yes is the default.
                        If pvForm.chkReplaceSelectedRowsOnly.Checked = True Then
                            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                                Me.oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                                Me.oProgressBar.Text = "Impact Suite: Replacing"
                                Me.oProgressBar.Visible = True
                                Me.oProgressBar.ProgressBar1.Value = 0
                                Me.oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                                Me.oProgressBar.Show()
                                Me.oProgressBar.Refresh()
                            End If

                            For Each voItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                                If voItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                                    If Not Me.oProgressBar Is Nothing Then
                                        If Me.oProgressBar.Visible Then
                                            Me.oProgressBar.ProgressBar1.PerformStep()
                                        End If
                                    End If

                                    If voItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                                        Dim voEntity As Gallanex.Common.Classes.CustomSubEntityGallanex
                                        voEntity = GetCustomSubEntity(voItem.GetRow)
                                        ' The same FieldReplaceValue goes to every row. Update
                                        ' saves each entity on its own, so a failure partway
                                        ' through leaves the earlier rows already saved.
                                        pvForm.FieldDescriptor.SetValue(voEntity, pvForm.FieldReplaceValue)
                                        voEntity.Update()
                                    End If
                                End If
                            Next
                        Else
                            If MessageBox.Show("Replace all rows in the current list with the new value?", "Impact Suite", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                                ' This path counts all grid rows through RowCount rather than the
                                ' selection.
                                If usrGridExGeneric.GridEX.RowCount > 5 Then
                                    Me.oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                                    Me.oProgressBar.Text = "Impact Suite: Replacing"
                                    Me.oProgressBar.Visible = True
                                    Me.oProgressBar.ProgressBar1.Value = 0
                                    Me.oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.RowCount
                                    Me.oProgressBar.Show()
                                    Me.oProgressBar.Refresh()
                                End If

                                Dim vrRow As Janus.Windows.GridEX.GridEXRow
                                ' Rows are read by index from 0 to RowCount - 1. With 8 rows, 2 of
                                ' them group rows, the bar's maximum is 8 and it steps 6 times.
                                For i As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                                    vrRow = usrGridExGeneric.GridEX.GetRow(i)
                                    If vrRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                                        If Not Me.oProgressBar Is Nothing Then
                                            If Me.oProgressBar.Visible Then
                                                Me.oProgressBar.ProgressBar1.PerformStep()
                                            End If
                                        End If

                                        If vrRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                                            Dim voEntity As Gallanex.Common.Classes.CustomSubEntityGallanex
                                            voEntity = GetCustomSubEntity(vrRow)
                                            pvForm.FieldDescriptor.SetValue(voEntity, pvForm.FieldReplaceValue)
                                            voEntity.Update()
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        If Not Me.oProgressBar Is Nothing Then
                            Me.oProgressBar.Close()
                        End If

                        Cursor.Current = vpCursor
                    End If

                Catch ex As Exception
                    ' A failure inside the write loop is logged, the bar closed and the cursor
                    ' restored. Control then falls through to reattach handlers and refresh, so
                    ' rows saved before the failure show up.
                    LogError.Write(ex, "FieldReplace")
                    If Not Me.oProgressBar Is Nothing Then
                        Me.oProgressBar.Close()
                    End If
                    Cursor.Current = vpCursor
                End Try

                ' Pending window messages are processed while handlers are still detached, so
                ' messages queued during the writes run before the view's handlers return.
                Application.DoEvents()

                AddHostAppplicationHandlers()
                AddGridEXHandlers()

                RefreshList()
            End If
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()

        Catch ex As Act.Framework.PermissionDeniedException
            ' Permission errors go to the user in a dialog; other exceptions are only logged.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "MarkSelectedOther")
        Finally
            ' The dialog is disposed here whichever way the command ends.
            If Not pvForm Is Nothing Then pvForm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Exchanges the values of two chosen fields on each affected row and saves it. With From
    ''' holding A and Into holding B, Into ends with A and From with B. The row scope, confirmation
    ''' and progress handling are the same as in FieldReplace.
    ''' </summary>
    Private Sub FieldSwap()
        Dim pvForm As Gallanex.Common.Classes.frmSwap
        Dim vpCursor As Cursor

        Try
            HostApplication.SuspendLayout()

            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            pvForm = New Gallanex.Common.Classes.frmSwap(EntityManager)

            If pvForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                RemoveHostAppplicationHandlers()
                RemoveGridEXHandlers()
                ' Both descriptors must be chosen. Otherwise nothing is written, but handlers are
                ' still cycled and the list refreshed.
                If Not pvForm.FieldDescriptorFrom Is Nothing And Not pvForm.FieldDescriptorInto Is Nothing Then
                    vpCursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor
                    Try
                        If pvForm.chkReplaceSelectedRowsOnly.Checked = True Then
                            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                                Me.oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                                Me.oProgressBar.Text = "Impact Suite: Replacing"
                                Me.oProgressBar.Visible = True
                                Me.oProgressBar.ProgressBar1.Value = 0
                                Me.oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                                Me.oProgressBar.Show()
                                Me.oProgressBar.Refresh()
                            End If

                            For Each voItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                                If voItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                                    If Not Me.oProgressBar Is Nothing Then
                                        If Me.oProgressBar.Visible Then
                                            Me.oProgressBar.ProgressBar1.PerformStep()
                                        End If
                                    End If

                                    If voItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                                        Dim voEntity As Gallanex.Common.Classes.CustomSubEntityGallanex
                                        voEntity = GetCustomSubEntity(voItem.GetRow)
                                        Dim vvValue As Object
                                        ' The Into value is saved in a temporary first, since the
                                        ' next line overwrites it and From would otherwise receive
                                        ' its own value back.
                                        vvValue = pvForm.FieldDescriptorInto.GetValue(voEntity)
                                        pvForm.FieldDescriptorInto.SetValue(voEntity, pvForm.FieldDescriptorFrom.GetValue(voEntity))
                                        pvForm.FieldDescriptorFrom.SetValue(voEntity, vvValue)
                                        voEntity.Update()
                                    End If
                                End If
                            Next
                        Else
                            If MessageBox.Show("Swap all rows in the current list with the new value?", "Impact Suite", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                                If usrGridExGeneric.GridEX.RowCount > 5 Then
                                    Me.oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                                    Me.oProgressBar.Text = "Impact Suite: Replacing"
                                    Me.oProgressBar.Visible = True
                                    Me.oProgressBar.ProgressBar1.Value = 0
                                    Me.oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.RowCount
                                    Me.oProgressBar.Show()
                                    Me.oProgressBar.Refresh()
                                End If

                                Dim vrRow As Janus.Windows.GridEX.GridEXRow
                                For i As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                                    vrRow = usrGridExGeneric.GridEX.GetRow(i)
                                    If vrRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                                        If Not Me.oProgressBar Is Nothing Then
                                            If Me.oProgressBar.Visible Then
                                                Me.oProgressBar.ProgressBar1.PerformStep()
                                            End If
                                        End If

                                        If vrRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                                            Dim voEntity As Gallanex.Common.Classes.CustomSubEntityGallanex
                                            voEntity = GetCustomSubEntity(vrRow)
                                            Dim vvValue As Object
                                            vvValue = pvForm.FieldDescriptorInto.GetValue(voEntity)
                                            pvForm.FieldDescriptorInto.SetValue(voEntity, pvForm.FieldDescriptorFrom.GetValue(voEntity))
                                            pvForm.FieldDescriptorFrom.SetValue(voEntity, vvValue)
                                            voEntity.Update()
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "FieldSwap")
                        MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    End Try

                    ' Closing the bar and restoring the cursor come after the inner Try, so they
                    ' run on both success and caught failure.
                    If Not Me.oProgressBar Is Nothing Then
                        Me.oProgressBar.Close()
                    End If

                    Cursor.Current = vpCursor
                End If

                Application.DoEvents()

                AddHostAppplicationHandlers()
                AddGridEXHandlers()

                RefreshList()
            End If
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()

        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            ' Exceptions outside the write loop are shown to the user but not logged.
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Finally
            ' The swap dialog is disposed in Finally whichever way the command ends.
            If Not pvForm Is Nothing Then pvForm.Dispose()
        End Try
    End Sub


#End Region

End Class
