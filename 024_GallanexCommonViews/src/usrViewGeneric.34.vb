' Supports bulk field edits and lookup handling for the rows of usrGridExGeneric's grid.
' FieldSwap, FieldCopy and MarkCompleted each resolve a grid row to a sub-entity through
' GetSubEntityItem, write through field descriptors, call Update on it, then reload the grid with
' RefreshList. They share the oProgressBar member, which is shown only when more than five rows
' are involved. Every one of them restores the cursor in Finally. The button and grid handlers
' send lookup work to the host's UILookupManager according to HostTableName, and save lookups and
' lists into the workgroup's Queries folder. They also count the results of a saved query into the
' FilterCount cell.
#Region " Imports "

Imports System.IO
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data
Imports Gallanex.Common.WebService

Imports Gallanex.UI
#End Region


Partial Public Class usrViewGeneric
  Inherits System.Windows.Forms.UserControl

#Region " Private Variables "
#End Region

#Region " COMPONENTS "
#Region " Replace Components "
#End Region
#End Region

#Region " Field Values "


#Region " Copy/Replace/Swap "

  ''' <summary>
  ''' Exchanges the values of two fields on each row. Example: with From "A" and Into "B", the row
  ''' ends with Into "A" and From "B".
  ''' </summary>
  Private Sub FieldSwap()
    Dim oField As frmSwap = Nothing
    Dim currentCursor As Cursor = Nothing
    Try
      ' show the field swap window
      oField = New frmSwap(Me.EntityManager)
      If oField.ShowDialog() = DialogResult.OK Then
        ' Nothing happens unless both descriptors were chosen in the dialog, and in that case the
        ' cursor is left unchanged.
        If (Not oField.FieldDescriptorFrom Is Nothing) And (Not oField.FieldDescriptorInto Is Nothing) Then
          currentCursor = Cursor.Current
          Cursor.Current = Cursors.WaitCursor

          ' The dialog's checkbox sets the scope. Checked means only the grid's selected items.
          ' Unchecked means every row in the grid, after a Yes confirmation.
          If oField.chkReplaceSelectedRowsOnly.Checked = True Then
            ' replace only selected rows
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
              ' show progress bar on frmSwap.ShowDialog -- causes lock-up
              oProgressBar = New frmProgressBar
              oProgressBar.Text = "Gallanex.UI.Impact.v4: Replacing"
              oProgressBar.Visible = True
              oProgressBar.ProgressBar1.Value = 0
              ' The maximum counts every selected item, but the loop steps only for record rows. A
              ' selection that includes group rows therefore may not fill the bar.
              oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
              oProgressBar.Show()
              oProgressBar.Refresh()
            End If

            ' Only RowType.Record items are changed, so group and other non-record rows in the
            ' selection are skipped. This branch passes the GridEXRow from GetRow to
            ' GetSubEntityItem.
            For Each oItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
              If oItem.RowType = RowType.Record Then
                If Not oProgressBar Is Nothing Then
                  If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                End If
                If oItem.RowType = RowType.Record Then
                  ' retrieve the entity object to replace the field value
                  Dim oSubEntity As CustomSubEntityGallanex = Me.GetSubEntityItem(oItem.GetRow)

                  ' swap the field values
                  Dim o As Object = oField.FieldDescriptorInto.GetValue(oSubEntity)
                  ' The Into value was saved in o before this overwrite. Without it, both fields
                  ' would end with the From value.
                  oField.FieldDescriptorInto.SetValue(oSubEntity, oField.FieldDescriptorFrom.GetValue(oSubEntity))
                  oField.FieldDescriptorFrom.SetValue(oSubEntity, o)
                  ' Update is called once per row, after both fields are set. Rows updated before
                  ' a later failure keep their changes.
                  oSubEntity.Update()
                End If
              End If
            Next
          Else
            ' replace all rows in the current list with the new value
            If MessageBox.Show("Replace all rows in the current list with the new value?", _
              "Gallanex.UI.Impact.v4", _
               MessageBoxButtons.YesNo, _
               MessageBoxIcon.Question, _
               MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

              ' A progress bar is shown only above five rows. Five or fewer rows run with the wait
              ' cursor alone.
              If Me.usrGridExGeneric.GridEX.RowCount > 5 Then
                oProgressBar = New frmProgressBar
                oProgressBar.Text = "Gallanex.UI.Impact.v4: Replacing"
                oProgressBar.Visible = True
                oProgressBar.ProgressBar1.Value = 0
                oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.RowCount
                oProgressBar.Show()
                oProgressBar.Refresh()
              End If

              ' Walks the grid by index from 0 to RowCount - 1. Unlike the selection branch, it
              ' passes oRow.DataRow to GetSubEntityItem.
              For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                Dim oRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(i)
                If oRow.RowType = RowType.Record Then
                  If Not oProgressBar Is Nothing Then
                    If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                  End If
                  If oRow.RowType = RowType.Record Then
                    ' retrieve the entity object to replace the field value
                    Dim oSubEntity As CustomSubEntityGallanex = Me.GetSubEntityItem(oRow.DataRow)

                    ' swap the field values
                    Dim o As Object = oField.FieldDescriptorInto.GetValue(oSubEntity)
                    oField.FieldDescriptorInto.SetValue(oSubEntity, oField.FieldDescriptorFrom.GetValue(oSubEntity))
                    oField.FieldDescriptorFrom.SetValue(oSubEntity, o)
                    oSubEntity.Update()
                  End If
                End If
              Next

            End If
          End If
          ' close progress bar on frmSwap.ShowDialog -- causes lock-up
          If Not oProgressBar Is Nothing Then
            ' Closes the bar on the normal path. Finally closes it again only if it is still
            ' visible, which covers an exception thrown partway through the loop.
            oProgressBar.Close()
          End If
          ' The cursor is captured only after the descriptor check passes, so Finally restores it
          ' only when it was actually changed.
          Cursor.Current = currentCursor

          ' Reloads the grid so the swapped values appear. A cancelled dialog or a No answer to
          ' the confirmation skips the swap; the confirmation No still reloads the grid.
          RefreshList()
        End If
      End If
    Catch ex As PermissionDeniedException
      ' A permission failure is shown with its own caption and an error icon. Any other exception
      ' is shown with an exclamation icon and is not logged.
      MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", _
       MessageBoxButtons.OK, _
       MessageBoxIcon.Exclamation, _
       MessageBoxDefaultButton.Button1)
    Finally
      ' The dialog form is disposed here because a form shown with ShowDialog is not disposed when
      ' it closes.
      If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
      If currentCursor IsNot Nothing Then Cursor.Current = currentCursor
      If oField IsNot Nothing Then oField.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' One-way copy of the From field into the Into field on each row. Example: with From "A" and
  ''' Into "B", both end as "A". Scope, progress bar and cleanup follow FieldSwap.
  ''' </summary>
  Private Sub FieldCopy()
    Dim currentCursor As Cursor = Nothing
    Dim oField As frmCopy = Nothing
    Try
      ' show the field copy window
      oField = New frmCopy(Me.EntityManager)
      If oField.ShowDialog() = DialogResult.OK Then
        ' Both descriptors are required. If either is missing, the method does nothing more than
        ' dispose the dialog.
        If (Not oField.FieldDescriptorFrom Is Nothing) And (Not oField.FieldDescriptorInto Is Nothing) Then
          currentCursor = Cursor.Current
          Cursor.Current = Cursors.WaitCursor

          If oField.chkReplaceSelectedRowsOnly.Checked = True Then
            ' replace only selected rows
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
              ' show progress bar on frmCopy.ShowDialog -- causes lock-up
              oProgressBar = New frmProgressBar
              oProgressBar.Text = "Gallanex.UI.Impact.v4: Replacing"
              oProgressBar.Visible = True
              oProgressBar.ProgressBar1.Value = 0
              ' The bar's maximum is the whole selection count, while it steps only for record
              ' rows.
              oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
              oProgressBar.Show()
              oProgressBar.Refresh()
            End If

            ' Only record rows are resolved to sub-entities. Here the GridEXRow itself is passed
            ' to GetSubEntityItem.
            For Each oItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
              If oItem.RowType = RowType.Record Then
                If Not oProgressBar Is Nothing Then
                  If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                End If
                If oItem.RowType = RowType.Record Then
                  ' retrieve the entity object to replace the field value
                  Dim oSubEntity As CustomSubEntityGallanex = Me.GetSubEntityItem(oItem.GetRow)
                  ' A row without an entity is skipped, here and in the all-rows copy below.
                  If Not oSubEntity Is Nothing Then
                    ' copy the field values into the target row
                    oField.FieldDescriptorInto.SetValue(oSubEntity, oField.FieldDescriptorFrom.GetValue(oSubEntity))
                    ' Persists the copied value; each row is saved on its own.
                    oSubEntity.Update()
                  End If
                End If
              End If
            Next
          Else
            ' replace all rows in the current list with the new value
            If MessageBox.Show("Replace all rows in the current list with the new value?", _
              "Gallanex.UI.Impact.v4", _
               MessageBoxButtons.YesNo, _
               MessageBoxIcon.Question, _
               MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

              ' The progress bar appears only when the grid holds more than five rows.
              If Me.usrGridExGeneric.GridEX.RowCount > 5 Then
                oProgressBar = New frmProgressBar
                oProgressBar.Text = "Gallanex.UI.Impact.v4: Replacing"
                oProgressBar.Visible = True
                oProgressBar.ProgressBar1.Value = 0
                oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.RowCount
                oProgressBar.Show()
                oProgressBar.Refresh()
              End If

              ' Iterates every grid row by index and resolves each record row through its DataRow.
              For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                Dim oRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(i)
                If oRow.RowType = RowType.Record Then
                  If Not oProgressBar Is Nothing Then
                    If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                  End If
                  If oRow.RowType = RowType.Record Then
                    ' retrieve the entity object to replace the field value
                    Dim oSubEntity As CustomSubEntityGallanex = Me.GetSubEntityItem(oRow.DataRow)
                    If Not oSubEntity Is Nothing Then
                      ' copy the field values into the target row
                      oField.FieldDescriptorInto.SetValue(oSubEntity, oField.FieldDescriptorFrom.GetValue(oSubEntity))
                      ' Each entity is saved inside the loop, so a failure partway through leaves
                      ' the earlier rows already saved.
                      oSubEntity.Update()
                    End If
                  End If
                End If
              Next

            End If
          End If
          ' close progress bar on frmCopy.ShowDialog -- causes lock-up
          If Not oProgressBar Is Nothing Then
            ' Closes the bar on success. The Finally block handles it when an exception skips this
            ' line.
            oProgressBar.Close()
          End If
          Cursor.Current = currentCursor

          ' Reloads the list only after a confirmed copy run; a No answer to the confirmation
          ' skips the copy but the list is still reloaded.
          RefreshList()
        End If
      End If
    Catch ex As PermissionDeniedException
      ' Permission failures get a dedicated error box. Other exceptions fall through to the
      ' general handler.
      MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", _
       MessageBoxButtons.OK, _
       MessageBoxIcon.Exclamation, _
       MessageBoxDefaultButton.Button1)
    Finally
      ' Restores the cursor only if it was captured, and always disposes the copy dialog.
      If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
      If currentCursor IsNot Nothing Then Cursor.Current = currentCursor
      If oField IsNot Nothing Then oField.Dispose()
    End Try
  End Sub

#End Region

#Region " Mark Completed "

  ''' <summary>
  ''' Sets the field whose alias is "Completed" to True on every selected record row, then reports
  ''' how many rows were saved.
  ''' </summary>
  Private Sub MarkCompleted()
    Dim currentCursor As Cursor = Nothing
    Try
      ' An empty selection only shows a prompt. No entity is touched and the list is not reloaded.
      If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
        MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        ' replace only selected rows
        If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
          ' The bar is shown for more than five selected items; its maximum counts all selected
          ' items, including non-record ones.
          oProgressBar = New frmProgressBar
          oProgressBar.Text = "Gallanex.UI.Impact.v4: Marking Completed"
          oProgressBar.Visible = True
          oProgressBar.ProgressBar1.Value = 0
          oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
          oProgressBar.Show()
          oProgressBar.Refresh()
        End If
        ' The cursor is captured after the bar appears. Finally restores it only when this line
        ' was reached.
        currentCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Counted for each record that is updated, so the message reports those records.
        Dim i As Integer = 0

        For Each oItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
          If oItem.RowType = RowType.Record Then
            If Not oProgressBar Is Nothing Then
              If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
            End If
            If oItem.RowType = RowType.Record Then
              ' retrieve the entity object to replace the field value
              Dim oSubEntity As CustomSubEntityGallanex = Me.GetSubEntityItem(oItem.GetRow)

              Dim oField As CustomEntityFieldDescriptor
              ' The descriptor is looked up by alias on every record row.
              oField = CustomSubEntity.GetFieldDescriptorByAlias("Completed", Me.EntityManager)
              If Not oSubEntity Is Nothing Then
                ' If no field has that alias, the value is not set, but Update still runs and the
                ' row is still counted.
                If Not oField Is Nothing Then
                  oField.SetValue(oSubEntity, True)
                End If

                oSubEntity.Update()
                ' Example: three selected record rows, one with no entity, give "2 marked as
                ' completed."
                i += 1
              End If
            End If
          End If
        Next

        If Not oProgressBar Is Nothing Then
          oProgressBar.Close()
        End If
        Cursor.Current = currentCursor

        RefreshList()
        ' The count message appears after the grid has been reloaded.
        MessageBox.Show(i.ToString & " marked as completed.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
    Catch ex As PermissionDeniedException
      MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Catch ex As Exception
      ' Other failures are logged and shown, as in the field swap and copy.
      LogError.Write(ex, "MarkCompleted")
      MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", _
       MessageBoxButtons.OK, _
       MessageBoxIcon.Exclamation, _
       MessageBoxDefaultButton.Button1)
    Finally
      ' Closes the bar if an exception left it visible, and puts back the saved cursor.
      If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
      If currentCursor IsNot Nothing Then Cursor.Current = currentCursor
    End Try
  End Sub

#End Region

#End Region

  ''' <summary>
  ''' Shared KeyUp handler for the option grids. When the NeedToRefreshAfterSelectingMultiples flag
  ''' is set, it clears the flag and reloads the list once.
  ''' </summary>
  Private Sub GridEX_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
      GridEX_AvailUsers.KeyUp, _
      GridEX_Custom1.KeyUp, _
      GridEX_DateRange.KeyUp, _
      GridEX_ColorRules.KeyUp, _
      GridEX_YesNo.KeyUp, _
      GridEX_YesNoDetails.KeyUp, _
      GridEX_ShowFor.KeyUp, _
      GridEX_Queries.KeyUp

    Try
      If NeedToRefreshAfterSelectingMultiples Then
        ' The flag is cleared before RefreshList, so a refresh that throws is only logged and is
        ' not retried on the next key press.
        NeedToRefreshAfterSelectingMultiples = False
        RefreshList()
      End If
    Catch ex As Exception
      LogError.Write(ex, "GridEX_KeyUp")
    End Try
  End Sub

  ''' <summary>
  ''' Opens the host's advanced query dialog for the current table, passing Nothing. Only an OK
  ''' result reloads the options panel and the list; tables other than the four listed do nothing.
  ''' </summary>
  Private Sub uiBtnCreateLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
  Handles uiBtnCreateLookup.Click
    Try
      Select Case Me.HostTableName
        Case ACTTableName.CnctTable
          Dim oResult As DialogResult = Me.HostApplication.UILookupManager.ShowAdvancedContactQuery(Nothing)
          If oResult = DialogResult.OK Then
            Me.RefreshOptionsUI()
            Me.RefreshList()
          End If
        Case ACTTableName.CompTable
          Dim oResult As DialogResult = Me.HostApplication.UILookupManager.ShowAdvancedCompanyQuery(Nothing)
          If oResult = DialogResult.OK Then
            Me.RefreshOptionsUI()
            Me.RefreshList()
          End If
        Case ACTTableName.GrpTable
          Dim oResult As DialogResult = Me.HostApplication.UILookupManager.ShowAdvancedGroupQuery(Nothing)
          If oResult = DialogResult.OK Then
            Me.RefreshOptionsUI()
            Me.RefreshList()
          End If
        Case ACTTableName.OppTable
          Dim oResult As DialogResult = Me.HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(Nothing)
          If oResult = DialogResult.OK Then
            Me.RefreshOptionsUI()
            Me.RefreshList()
          End If
      End Select
    Catch ex As Exception
      LogError.Write(ex, "uiBtnCreateLookup_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Runs the host's lookup of all records for the current table. Nothing here refreshes the
  ''' control afterwards.
  ''' </summary>
  Private Sub uiBtnLookupAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles uiBtnLookupAll.Click
    Try
      Select Case Me.HostTableName
        Case ACTTableName.CnctTable
          Me.HostApplication.UILookupManager.LookupAllContacts()
        Case ACTTableName.CompTable
          Me.HostApplication.UILookupManager.LookupAllCompanies()
        Case ACTTableName.GrpTable
          Me.HostApplication.UILookupManager.LookupAllGroups()
        Case ACTTableName.OppTable
          Me.HostApplication.UILookupManager.LookupAllOpportunities()
      End Select
    Catch ex As Exception
      LogError.Write(ex, "uiBtnLookupAll_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Saves the current contact lookup to a .qry file. When the host holds a SimpleContactQuery, it
  ''' reports that there is no lookup and returns.
  ''' </summary>
  Private Sub uiBtnSaveLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles uiBtnSaveLookup.Click
    Try
      If TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is UILookupManager.SimpleContactQuery Then
        MessageBox.Show("ACT! does not have a lookup at this time.", "Impact Suite", MessageBoxButtons.OK)
        Return
      End If
      ' save the current lookup to a file
      Dim oDialogSaveFile As New SaveFileDialog()
      Dim oContactLookup As ContactLookup = Me.HostApplication.ApplicationState.CurrentContactQuery
      If Not oContactLookup Is Nothing Then
        ' The suggested file name comes only from the first criterion, as its column display name
        ' and operator text, followed by the value unless the value's uppercase text is "NOTHING".
        Dim oLookupCriteria As Lookups.Criteria() = oContactLookup.GetLookupCriteria()

        oDialogSaveFile.DefaultExt = "qry"
        oDialogSaveFile.FileName = ""
        Dim sName As String = ""
        ' Any failure while building the name, such as an empty criteria array or a Nothing value,
        ' is swallowed. The dialog then opens with an empty file name.
        Try
          If oLookupCriteria(0).Value.ToString.ToUpper = "NOTHING" Then
            sName = oLookupCriteria(0).Column.DisplayName & " " & oLookupCriteria(0).Operator.ToString()
          Else
            sName = oLookupCriteria(0).Column.DisplayName & " " & oLookupCriteria(0).Operator.ToString() & " " & oLookupCriteria(0).Value.ToString()
          End If
          ' Each character that Windows does not allow in file names, plus the apostrophe, is
          ' passed through Strings.ReplaceCharacters, one call per character.
          sName = Strings.ReplaceCharacters(sName, "/")
          sName = Strings.ReplaceCharacters(sName, "\")
          sName = Strings.ReplaceCharacters(sName, ":")
          sName = Strings.ReplaceCharacters(sName, "*")
          sName = Strings.ReplaceCharacters(sName, "?")
          sName = Strings.ReplaceCharacters(sName, "\")
          sName = Strings.ReplaceCharacters(sName, "'")
          sName = Strings.ReplaceCharacters(sName, ">")
          sName = Strings.ReplaceCharacters(sName, "<")
          sName = Strings.ReplaceCharacters(sName, "|")
          Try
            oDialogSaveFile.FileName = sName
          Catch ex As Exception
            oDialogSaveFile.FileName = ""
          End Try
        Catch ex As Exception
        End Try
        oDialogSaveFile.Filter = "ACT Lookup (*.qry)|*.qry"
        ' This is the same Queries folder from which GridEX_Queries_ColumnButtonClick loads saved
        ' queries.
        oDialogSaveFile.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
        oDialogSaveFile.Title = "Impact - Contact List Plus"
        ' FileMode.Create overwrites an existing file of the same name. Using closes the stream
        ' even if SaveLookupCriteria throws.
        If oDialogSaveFile.ShowDialog(Me) = DialogResult.OK Then
          ' save the lookup to file
          Using oStream As New IO.FileStream(oDialogSaveFile.FileName, IO.FileMode.Create)
            Me.HostFramework.Lookups.SaveLookupCriteria(oLookupCriteria, oStream)
          End Using
          ' refresh user list of lookups
          Me.RefreshOptionsUI()
        End If
      Else
        ' Reached when the current query is not a contact lookup instance.
        MessageBox.Show("ACT! does not have a lookup at this time.", "Impact Suite", MessageBoxButtons.OK)
      End If
    Catch ex As Exception
      ' All failures are only logged, so the user sees no message.
      LogError.Write(ex, "uiBtnSaveLookup_Click")
    End Try

  End Sub

  ''' <summary>
  ''' Builds the saved-query path as Queries\&lt;key&gt;&lt;extension&gt;. The key comes from the
  ''' current GridEX_Queries row, and the extension depends on the table. The handler runs that
  ''' query and writes the result count into the row's FilterCount cell.
  ''' </summary>
  Private Sub GridEX_Queries_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles _
       GridEX_Queries.ColumnButtonClick
    Try
      Dim oFilePath As String = String.Empty
      Select Case Me.HostTableName
        Case ACTTableName.CnctTable : oFilePath = ".QRY"
        Case ACTTableName.CompTable : oFilePath = ".CRY"
        Case ACTTableName.GrpTable : oFilePath = ".GRY"
        Case ACTTableName.OppTable : oFilePath = ".ORY"
      End Select
      ' The current row's DataRow must be a myGridEXFormatCondition; otherwise the cast throws and
      ' the error is logged.
      Dim sKey As String = CType(GridEX_Queries.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key
      Dim oContactList_Exclusions As ContactList = Nothing
      Dim oCompanyList_Exclusions As CompanyList = Nothing
      Dim oGroupList_Exclusions As GroupList = Nothing
      Select Case Me.HostTableName
        Case ACTTableName.CnctTable
          oContactList_Exclusions = Me.GetContactListFromCriteria(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & sKey & oFilePath, Nothing)
          ' A Nothing list leaves the cell unchanged. Counts use the N0 format, e.g. 1234 shows as
          ' "1,234" under a culture that groups with commas.
          If Not oContactList_Exclusions Is Nothing Then GridEX_Queries.GetRow.Cells("FilterCount").Text = oContactList_Exclusions.Count.ToString("N0")
        Case ACTTableName.CompTable
          oCompanyList_Exclusions = Me.GetCompanyListFromCriteria(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & sKey & oFilePath, Nothing, True)
          If Not oCompanyList_Exclusions Is Nothing Then GridEX_Queries.GetRow.Cells("FilterCount").Text = oCompanyList_Exclusions.Count.ToString("N0")
        Case ACTTableName.GrpTable
          oGroupList_Exclusions = Me.GetGroupListFromCriteria(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & sKey & oFilePath, Nothing, True)
          If Not oGroupList_Exclusions Is Nothing Then GridEX_Queries.GetRow.Cells("FilterCount").Text = oGroupList_Exclusions.Count.ToString("N0")
        ' The opportunity table gets an extension above, but no count is computed for it here.
        Case ACTTableName.OppTable
      End Select
    Catch ex As Exception
      LogError.Write(ex, "GridEX_Queries_ColumnButtonClick")
    End Try
  End Sub


  ''' <summary>
  ''' Saves the current list through SaveContactList to a .lst file in the workgroup's Queries
  ''' folder, then reloads the options panel so the new file can be listed.
  ''' </summary>
  Private Sub uiBtnSaveList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles uiBtnSaveList.Click
    Try
      ' save the current list to a file
      Dim oDialogSaveFile As New SaveFileDialog()

      oDialogSaveFile.DefaultExt = "lst"
      oDialogSaveFile.FileName = ""
      oDialogSaveFile.Filter = "ACT List (*.lst)|*.lst"
      oDialogSaveFile.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
      oDialogSaveFile.Title = "Impact - Contact List Plus"
      If oDialogSaveFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        ' save the list to file
        SaveContactList(oDialogSaveFile.FileName)
        ' refresh user list of lookups
        RefreshOptionsUI()
      End If
    Catch ex As Exception
      ' Failures are logged only, with no message to the user.
      LogError.Write(ex, "uiBtnSaveList_Click")
    End Try
  End Sub



End Class
