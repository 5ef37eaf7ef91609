' Bulk edit commands for the records shown in this control's grid: replacing one field's value,
' swapping or copying between two fields, assigning record managers and marking records completed,
' plus handlers for grid key-up and lookup buttons. Each bulk command follows the same path. A
' dialog picks the fields or users, and the rows come either from the grid's selection or from
' every grid row. Each record row is turned into an entity by GetCustomSubEntity or
' GetOpportunity, changed, and saved with its own Update call, and RefreshList runs once at the
' end. The shared oProgressBar field is only created when more than five rows are involved, and it
' is closed on the normal path and again in Finally. The cursor saved before the work is put back
' on both paths.
Imports System.Data.SqlClient

Imports DevExpress
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGauges
Imports DevExpress.XtraGauges.Core
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Win.Base
Imports DevExpress.XtraGauges.Win.Gauges.Circular

Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Data

Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.Users
Imports Act.Framework.Actions
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.IEnumerables.GenericEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.GenericEntities
Imports Act.UI
Imports Act.UI.Core

Partial Public Class usrViewGeneric
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Shows the replace dialog; on OK with a field chosen, it writes the dialog's single replacement
  ''' value into that field on either the selected rows or every grid row, saving each entity as
  ''' soon as it is changed.
  ''' </summary>
  Private Sub FieldReplace()
    Dim f As frmReplace
    Dim oCursor As System.Windows.Forms.Cursor = Nothing

    Try
      ' The dialog receives the host framework and entity manager; its FieldDescriptor,
      ' FieldReplaceValue and chkReplaceSelectedRowsOnly are read only after it has closed with
      ' OK.
      f = New Classes.frmReplace(Me.HostFramework, Me.EntityManager)

      If f.ShowDialog = Windows.Forms.DialogResult.OK Then
        ' A dialog closed with OK but with no field chosen changes nothing and skips the refresh.
        If Not f.FieldDescriptor Is Nothing Then


          ' The cursor is saved here, and Finally only restores it when oCursor was set, so an
          ' error raised before this point leaves the cursor alone.
          oCursor = System.Windows.Forms.Cursor.Current
          System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

          'Replace only selected rows
          If f.chkReplaceSelectedRowsOnly.Checked Then

            ' The bar is only created above five selected items: three selected rows run with just
            ' the wait cursor, while eight get a bar whose Maximum is 8, counting every selected
            ' item.
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
              oProgressBar = New frmProgressBar
              oProgressBar.Text = "Gallanex.UI.Impact.v5: Replacing"
              oProgressBar.Visible = True
              oProgressBar.ProgressBar1.Value = 0
              oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
              oProgressBar.Show()
              oProgressBar.Refresh()
            End If

            ' Group or other non-record rows in the selection are passed over; only Record rows
            ' step the bar and are changed.
            For Each oSelectedItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems

              If oSelectedItem.RowType = RowType.Record Then
                If Not oProgressBar Is Nothing Then
                  If oProgressBar.Visible Then
                    ' PerformStep advances the bar by its Step value, one per record row
                    ' processed.
                    oProgressBar.ProgressBar1.PerformStep()
                  End If
                End If

                If oSelectedItem.RowType = RowType.Record Then

                  ' The row is turned into an entity, the chosen field is set through its
                  ' descriptor, and Update saves it before the next row is read, so rows finished
                  ' before an error stay saved.
                  Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = GetCustomSubEntity(CType(oSelectedItem.GetRow, GridEXRow))
                  Dim oObject As Object = f.FieldReplaceValue
                  f.FieldDescriptor.SetValue(oCustomSubEntity, oObject)
                  oCustomSubEntity.Update()

                End If

              End If

            Next

            'Replace all rows in the grid
          Else

            ' The all-rows path asks for confirmation first; answering No changes no record but
            ' still restores the cursor and refreshes the list.
            If MessageBox.Show("Replace all rows in the current list with the new value?", "Gallanex.UI.Impact.v5", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

              ' RowCount sets both the bar's Maximum and the loop bound; with 20 rows the bar gets
              ' Maximum 20 and the loop runs y from 0 to 19.
              If Me.usrGridExGeneric.GridEX.RowCount > 5 Then
                oProgressBar = New frmProgressBar
                oProgressBar.Text = "Gallanex.UI.Impact.v5: Replacing"
                oProgressBar.Visible = True
                oProgressBar.ProgressBar1.Value = 0
                oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.RowCount
                oProgressBar.Show()
                oProgressBar.Refresh()
              End If

              Dim y As Integer
              ' With an empty grid intRowCount is -1, so the loop body never runs.
              Dim intRowCount As Integer = Me.usrGridExGeneric.GridEX.RowCount - 1
              For y = 0 To intRowCount
                Dim oGridExRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(y)

                If oGridExRow.RowType = RowType.Record Then
                  If Not oProgressBar Is Nothing Then
                    If oProgressBar.Visible Then
                      oProgressBar.ProgressBar1.PerformStep()
                    End If
                  End If

                  If oGridExRow.RowType = RowType.Record Then

                    ' The row is fetched again by index here rather than reusing oGridExRow.
                    Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = GetCustomSubEntity(Me.usrGridExGeneric.GridEX.GetRow(y))
                    Dim oObject As Object = f.FieldReplaceValue
                    f.FieldDescriptor.SetValue(oCustomSubEntity, oObject)
                    oCustomSubEntity.Update()

                  End If

                End If

              Next

            End If

          End If

          ' The bar is closed and the cursor restored before the list is refreshed, so the refresh
          ' runs with the normal cursor.
          If Not oProgressBar Is Nothing Then oProgressBar.Close()
          System.Windows.Forms.Cursor.Current = oCursor

          ' The list is refreshed once, after every row has been saved.
          Me.RefreshList()

        End If

      End If

    Catch exPermDenied As PermissionDeniedException
      ' A permission failure on any row stops the loop; rows already passed to Update keep their
      ' new value.
      MessageBox.Show(exPermDenied.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

    Catch ex As Exception
      LogError.Write(ex, "MarkSelectedOther")

    Finally
      ' Cleanup here also covers the error paths; after the normal Close the bar is no longer
      ' visible, so it is not closed a second time.
      If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
      If oCursor IsNot Nothing Then System.Windows.Forms.Cursor.Current = oCursor
      ' The dialog is disposed whether or not it returned OK.
      If f IsNot Nothing Then f.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Uses the swap dialog to exchange the values of two chosen fields on the selected rows or on
  ''' every grid row, saving each entity after the exchange.
  ''' </summary>
  Private Sub FieldSwap()
    Dim f As frmSwap
    Dim oCursor As System.Windows.Forms.Cursor = Nothing

    Try
      f = New frmSwap(Me.EntityManager)

      If f.ShowDialog = Windows.Forms.DialogResult.OK Then
          ' Both the From and Into fields must be chosen; otherwise nothing is changed and the
          ' list is not refreshed.
          If Not f.FieldDescriptorFrom Is Nothing And Not f.FieldDescriptorInto Is Nothing Then


          oCursor = System.Windows.Forms.Cursor.Current
          System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

          'Replace only selected rows
          If f.chkReplaceSelectedRowsOnly.Checked Then

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
              oProgressBar = New frmProgressBar
              oProgressBar.Text = "Gallanex.UI.Impact.v5: Replacing"
              oProgressBar.Visible = True
              oProgressBar.ProgressBar1.Value = 0
              oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
              oProgressBar.Show()
              oProgressBar.Refresh()
            End If

            For Each oSelectedItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems

              If oSelectedItem.RowType = RowType.Record Then
                If Not oProgressBar Is Nothing Then
                  If oProgressBar.Visible Then
                    oProgressBar.ProgressBar1.PerformStep()
                  End If
                End If

                If oSelectedItem.RowType = RowType.Record Then

                  Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = GetCustomSubEntity(CType(oSelectedItem.GetRow, GridEXRow))
                  ' The Into value is held in a temporary before it is overwritten: with From "A"
                  ' and Into "B", the row ends with Into "A" and From "B".
                  Dim oObjectTemp As Object = f.FieldDescriptorInto.GetValue(oCustomSubEntity)
                  f.FieldDescriptorInto.SetValue(oCustomSubEntity, f.FieldDescriptorFrom.GetValue(oCustomSubEntity))
                  f.FieldDescriptorFrom.SetValue(oCustomSubEntity, oObjectTemp)
                  oCustomSubEntity.Update()

                End If

              End If

            Next

            'Replace all rows in the grid
          Else

            ' Confirmation is asked only for the all-rows path; the selected-rows path runs
            ' without asking.
            If MessageBox.Show("Replace all rows in the current list with the new value?", "Gallanex.UI.Impact.v5", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

              If Me.usrGridExGeneric.GridEX.RowCount > 5 Then
                oProgressBar = New frmProgressBar
                oProgressBar.Text = "Gallanex.UI.Impact.v5: Replacing"
                oProgressBar.Visible = True
                oProgressBar.ProgressBar1.Value = 0
                oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.RowCount
                oProgressBar.Show()
                oProgressBar.Refresh()
              End If

              Dim y As Integer
              Dim intRowCount As Integer = Me.usrGridExGeneric.GridEX.RowCount - 1
              For y = 0 To intRowCount
                Dim oGridExRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(y)

                If oGridExRow.RowType = RowType.Record Then
                  If Not oProgressBar Is Nothing Then
                    If oProgressBar.Visible Then
                      oProgressBar.ProgressBar1.PerformStep()
                    End If
                  End If

                  If oGridExRow.RowType = RowType.Record Then

                    ' This loop reuses the row already fetched by index instead of fetching it
                    ' again.
                    Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = GetCustomSubEntity(oGridExRow)
                    Dim oObjectTemp As Object = f.FieldDescriptorInto.GetValue(oCustomSubEntity)
                    f.FieldDescriptorInto.SetValue(oCustomSubEntity, f.FieldDescriptorFrom.GetValue(oCustomSubEntity))
                    f.FieldDescriptorFrom.SetValue(oCustomSubEntity, oObjectTemp)
                    oCustomSubEntity.Update()

                  End If

                End If

              Next

            End If

          End If

          If Not oProgressBar Is Nothing Then oProgressBar.Close()
          System.Windows.Forms.Cursor.Current = oCursor

          Me.RefreshList()

        End If

      End If

    Catch exPermDenied As PermissionDeniedException
      MessageBox.Show(exPermDenied.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

    Catch ex As Exception
      ' Errors other than permission failures are shown to the user here rather than written to
      ' the error log.
      MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", _
                      MessageBoxButtons.OK, _
                      MessageBoxIcon.Exclamation, _
                      MessageBoxDefaultButton.Button1)

    Finally
      If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
      If oCursor IsNot Nothing Then System.Windows.Forms.Cursor.Current = oCursor
      If f IsNot Nothing Then f.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Uses the copy dialog to copy one field's value into another on the selected rows or on every
  ''' grid row; the source field keeps its value.
  ''' </summary>
  Private Sub FieldCopy()
    Dim f As frmCopy
    Dim oCursor As System.Windows.Forms.Cursor = Nothing

    Try
      f = New frmCopy(Me.EntityManager)

      If f.ShowDialog = Windows.Forms.DialogResult.OK Then
          ' Both fields must be chosen; if either is missing the dialog's OK does nothing.
          If Not f.FieldDescriptorFrom Is Nothing And Not f.FieldDescriptorInto Is Nothing Then


          oCursor = System.Windows.Forms.Cursor.Current
          System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

          'Replace only selected rows
          If f.chkReplaceSelectedRowsOnly.Checked Then

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
              oProgressBar = New frmProgressBar
              oProgressBar.Text = "Gallanex.UI.Impact.v5: Replacing"
              oProgressBar.Visible = True
              oProgressBar.ProgressBar1.Value = 0
              oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
              oProgressBar.Show()
              oProgressBar.Refresh()
            End If

            For Each oSelectedItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems

              If oSelectedItem.RowType = RowType.Record Then
                If Not oProgressBar Is Nothing Then
                  If oProgressBar.Visible Then
                    oProgressBar.ProgressBar1.PerformStep()
                  End If
                End If

                If oSelectedItem.RowType = RowType.Record Then

                  Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = GetCustomSubEntity(CType(oSelectedItem.GetRow, GridEXRow))

                  ' A row with no matching entity is skipped, here and in the all-rows copy below.
                  If Not oCustomSubEntity Is Nothing Then
                    ' With From "A" and Into "B", both fields hold "A" after the Update.
                    Dim oObject As Object = f.FieldDescriptorFrom.GetValue(oCustomSubEntity)
                    f.FieldDescriptorInto.SetValue(oCustomSubEntity, oObject)
                    oCustomSubEntity.Update()
                  End If


                End If

              End If

            Next

            'Replace all rows in the grid
          Else

            ' Answering No leaves every record unchanged, but the cursor is restored and the list
            ' is still refreshed.
            If MessageBox.Show("Replace all rows in the current list with the new value?", "Gallanex.UI.Impact.v5", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

              If Me.usrGridExGeneric.GridEX.RowCount > 5 Then
                oProgressBar = New frmProgressBar
                oProgressBar.Text = "Gallanex.UI.Impact.v5: Replacing"
                oProgressBar.Visible = True
                oProgressBar.ProgressBar1.Value = 0
                oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.RowCount
                oProgressBar.Show()
                oProgressBar.Refresh()
              End If

              Dim y As Integer
              Dim intRowCount As Integer = Me.usrGridExGeneric.GridEX.RowCount - 1
              For y = 0 To intRowCount
                Dim oGridExRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(y)

                If oGridExRow.RowType = RowType.Record Then
                  If Not oProgressBar Is Nothing Then
                    If oProgressBar.Visible Then
                      oProgressBar.ProgressBar1.PerformStep()
                    End If
                  End If

                  If oGridExRow.RowType = RowType.Record Then

                    ' The entity is looked up from the row already fetched, and rows with no
                    ' entity neither change nor stop the loop.
                    Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = GetCustomSubEntity(oGridExRow)
                    If Not oCustomSubEntity Is Nothing Then
                      Dim oObject As Object = f.FieldDescriptorFrom.GetValue(oCustomSubEntity)
                      f.FieldDescriptorInto.SetValue(oCustomSubEntity, oObject)
                      oCustomSubEntity.Update()
                    End If

                  End If

                End If

              Next

            End If

          End If

          If Not oProgressBar Is Nothing Then oProgressBar.Close()
          System.Windows.Forms.Cursor.Current = oCursor

          Me.RefreshList()

        End If

      End If

    Catch exPermDenied As PermissionDeniedException
      MessageBox.Show(exPermDenied.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

    Catch ex As Exception
      ' Other errors are shown in a message box and are not logged.
      MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", _
                      MessageBoxButtons.OK, _
                      MessageBoxIcon.Exclamation, _
                      MessageBoxDefaultButton.Button1)

    Finally
      If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
      If oCursor IsNot Nothing Then System.Windows.Forms.Cursor.Current = oCursor
      If f IsNot Nothing Then f.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Assigns record managers to the selected rows from the users picked in a dialog, handing users
  ''' out in turn across the rows; only custom sub-entity and opportunity tables are handled.
  ''' </summary>
  Private Sub MarkRecordManager()
    Dim f As frmUsers = Nothing

    Try
      ' With no selection, the user is told to select rows and the method returns before any
      ' dialog or progress bar is created.
      If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
        MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      ' The cursor is saved here and put back after the updates; it is not restored on the error
      ' path.
      Dim oCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current


      ' The progress bar is created before the user dialog opens, so it is already showing while
      ' users are being chosen.
      If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
        oProgressBar = New frmProgressBar
        oProgressBar.Text = "Gallanex.UI.Impact.v5: Assigning Record Manager"
        oProgressBar.Visible = True
        oProgressBar.ProgressBar1.Value = 0
        oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
        oProgressBar.Show()
        oProgressBar.Refresh()
      End If

      f = New frmUsers
      ' Every user of the host framework is listed as a User object, so the dialog's selected
      ' items can be cast straight back to User.
      For Each oUser As User In Me.HostFramework.Users.Users
        f.lstUsers.Items.Add(oUser)
      Next

      If f.ShowDialog = Windows.Forms.DialogResult.OK Then
        ' The reported count is the number of selected items taken before the loop, not the number
        ' of rows actually updated.
        Dim updateCount As Integer = Me.usrGridExGeneric.GridEX.SelectedItems.Count
        Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = Nothing
        Dim oOpportunity As Opportunity = Nothing

        ' userIndex picks which of the dialog's selected users goes to the next record row.
        Dim userIndex As Integer = 0

        Dim x As Integer = 0

        For Each oSelectedItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems

          If oSelectedItem.RowType = RowType.Record Then
            If Not oProgressBar Is Nothing Then
              If oProgressBar.Visible Then
                oProgressBar.ProgressBar1.PerformStep()
              End If
            End If

            If oSelectedItem.RowType = RowType.Record Then
              ' Only the CustomSubs and Opportunities tables are handled; rows of any other host
              ' table are left unchanged, but the user index still advances.
              Select Case Me.HostTableName
                Case ACTData.ACTTableName.CustomSubs
                  oCustomSubEntity = GetCustomSubEntity(oSelectedItem.GetRow)
                  oCustomSubEntity.SetRecordManager(CType(f.lstUsers.SelectedItems(userIndex), User))
                  oCustomSubEntity.Update()

                Case ACTData.ACTTableName.Opportunities
                  oOpportunity = GetOpportunity(oSelectedItem.GetRow)
                  oOpportunity.SetRecordManager(CType(f.lstUsers.SelectedItems(userIndex), User))
                  oOpportunity.Update()

              End Select

              ' The index wraps to zero after the last selected user: with users U1 and U2 chosen
              ' and three record rows, the rows get U1, U2, U1.
              userIndex = userIndex + 1
              If userIndex > (f.lstUsers.SelectedItems.Count - 1) Then
                userIndex = 0
              End If

            End If

          End If

        Next

        If Not oProgressBar Is Nothing Then oProgressBar.Close()
        System.Windows.Forms.Cursor.Current = oCursor

        Me.RefreshList()

        ' The message reports updateCount, the size of the selection.
        MessageBox.Show(updateCount.ToString & " record updated.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)

      End If

    Catch ex As Exception
      ' Failures here are only written to the error log; the user sees no message.
      LogError.Write(ex, "MarkRecordManager")

    Finally
      If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
      ' The users dialog is disposed on every path once it has been created.
      If f IsNot Nothing Then f.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Sets the field aliased "Completed" to True on each selected record row that resolves to an
  ''' entity, saves it, and reports how many were saved.
  ''' </summary>
  Private Sub MarkCompleted()
    Dim intCount As Integer
    Dim oCursor As System.Windows.Forms.Cursor = Nothing

    Try
      ' An empty selection stops the method before any progress bar or cursor change.
      If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
        MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
        oProgressBar = New frmProgressBar
        oProgressBar.Text = "Gallanex.UI.Impact.v5: Marking Completed"
        oProgressBar.Visible = True
        oProgressBar.ProgressBar1.Value = 0
        oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
        oProgressBar.Show()
        oProgressBar.Refresh()
      End If

      oCursor = System.Windows.Forms.Cursor.Current
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

      ' The count is raised for each record that is updated and is the number reported at the
      ' end.
      intCount = 0

      For Each oSelectedItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems

        If oSelectedItem.RowType = RowType.Record Then
          If Not oProgressBar Is Nothing Then
            If oProgressBar.Visible Then
              oProgressBar.ProgressBar1.PerformStep()
            End If
          End If

          If oSelectedItem.RowType = RowType.Record Then

            Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = GetCustomSubEntity(oSelectedItem.GetRow)
            ' The descriptor is looked up by alias on every row; if the alias is not found, the
            ' entity is still updated and counted without any field being set.
            Dim oFieldDescriptor As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Completed", EntityManager)
            If Not oCustomSubEntity Is Nothing Then
              If Not oFieldDescriptor Is Nothing Then
                oFieldDescriptor.SetValue(oCustomSubEntity, True)
              End If
              oCustomSubEntity.Update()
              ' Worked example: four selected record rows, one of which has no entity, report "3
              ' marked as completed."
              intCount += 1
            End If

          End If

        End If

      Next

      If Not oProgressBar Is Nothing Then oProgressBar.Close()
      System.Windows.Forms.Cursor.Current = oCursor

      Me.RefreshList()

      MessageBox.Show(intCount.ToString & " marked as completed.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)

    Catch exPermDenied As PermissionDeniedException
      MessageBox.Show(exPermDenied.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

    Catch ex As Exception
      ' Other errors are both logged and shown to the user.
      LogError.Write(ex, "MarkCompleted")
      MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", _
                      MessageBoxButtons.OK, _
                      MessageBoxIcon.Exclamation, _
                      MessageBoxDefaultButton.Button1)
    Finally
      If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
      ' The cursor is restored only if it had been saved; an exit before the wait cursor was set
      ' leaves it alone.
      If oCursor IsNot Nothing Then System.Windows.Forms.Cursor.Current = oCursor
    End Try

  End Sub

  ''' <summary>
  ''' Shared key-up handler for five grids; it refreshes the list once when
  ''' NeedToRefreshAfterSelectingMultiples is set.
  ''' </summary>
  Private Sub GridEX_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles GridEX_ColorRules.KeyUp, GridEX_DateRange.KeyUp, GridEX_AvailUsers.KeyUp, _
                GridEX_Custom1.KeyUp, GridEX_Queries.KeyUp
    Try
      If Me.NeedToRefreshAfterSelectingMultiples = True Then
        ' The flag is cleared before the refresh, so if RefreshList fails the error is logged and
        ' the refresh is not repeated on the next key-up.
        Me.NeedToRefreshAfterSelectingMultiples = False
        RefreshList()
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX_KeyUp")
    End Try

  End Sub

  ''' <summary>
  ''' Opens the host application's advanced query for the current table: contacts, companies, groups
  ''' or opportunities. On OK it reloads the options UI and then the list; other tables, or a dialog
  ''' closed without OK, leave the view unchanged.
  ''' </summary>
  Private Sub uiBtnCreateLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCreateLookup.Click

    Try
      Select Case Me.HostTableName

        Case ACTTableName.Contacts
          If Me.HostApplication.UILookupManager.ShowAdvancedContactQuery(Nothing) = Windows.Forms.DialogResult.OK Then
            RefreshOptionsUI() 'This is to load the new layouts
            RefreshList()
          End If

        Case ACTTableName.Companies
          If Me.HostApplication.UILookupManager.ShowAdvancedCompanyQuery(Nothing) = Windows.Forms.DialogResult.OK Then
            RefreshOptionsUI() 'This is to load the new layouts
            RefreshList()
          End If

        Case ACTTableName.Groups
          If Me.HostApplication.UILookupManager.ShowAdvancedGroupQuery(Nothing) = Windows.Forms.DialogResult.OK Then
            RefreshOptionsUI() 'This is to load the new layouts
            RefreshList()
          End If

        Case ACTTableName.Opportunities
          If Me.HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(Nothing) = Windows.Forms.DialogResult.OK Then
            RefreshOptionsUI() 'This is to load the new layouts
            RefreshList()
          End If


      End Select

    Catch ex As Exception
      ' Errors from the query dialogs or the refreshes are logged and not shown to the user.
      LogError.Write(ex, "uiBtnCreateLookup_Click")
    End Try

  End Sub

  ''' <summary>
  ''' Both lookup-all buttons run the same LookupAll routine.
  ''' </summary>
  Private Sub uiBtnLookupAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnLookupAll.Click, uiBtnTagLookupAll.Click
    LookupAll()

  End Sub

End Class
