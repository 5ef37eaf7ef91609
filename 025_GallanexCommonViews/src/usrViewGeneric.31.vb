' Part of the usrViewGeneric control that drives its grid. It reopens the filter dialog and
' reapplies saved preferences, merges selected grid rows into print templates, switches columns
' between edit and display mode, wires the grid's event handlers by view mode, moves custom
' sub-entity rows by rewriting a position field, and saves layout or preferences when columns
' change. Merging and editing first check, and for merging try to restore, the logon to
' HostFramework. Merging detaches the host application's handlers for the whole loop and
' reattaches them in a Finally block. GridEXAddHandlers always detaches before attaching, so it
' can be called repeatedly.
Imports System.ServiceProcess
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Groups
Imports Act.Framework.Availability
Imports Act.Framework.Fields
Imports Act.Framework.ViewDescriptors
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Scheduling
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.Core
Imports Act.UI.Wrappers
Imports Act.UI.Controls
Imports Act.UI.Helpers

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit.Xml
Imports Gallanex.Common.GridEx.Library.CustomClasses
Imports Gallanex.Common.WebService
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.ImportEngine
Imports Janus.Data.Interop

Partial Public Class usrViewGeneric
  Inherits UserControl

#Region "DIM Genric Application and UI variables "

#End Region

#Region "OPEN FILTERS"

  ''' <summary>
  ''' Shows the filter dialog with the control's host, entity and preference settings. Only on OK
  ''' does it reload preferences, rebuild the options UI, restore the stored date range row and
  ''' refresh the list, then return OK. On cancel or on an error, which is logged under
  ''' "OpenFilters", the function ends without a Return, so it yields DialogResult.None, the default
  ''' value of the enum.
  ''' </summary>
  Public Function OpenDashboardFilters() As DialogResult
    Try
      Using frm As frmOpenFilters = New frmOpenFilters(HostApplication, HostFramework, _
                                     EntityViewMode, EntityTabMode, HostApplicationType, HostTableName, _
                                 EntityName, Preferences, RuntimeMode, StartUpDataSetPath, DisconnectedDatabaseName, UniquePreferenceFolderName)
        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
          ' Hides the dialog before the reload and refresh steps, so it is not left on screen
          ' while the list rebuilds inside the Using block.
          frm.Hide()
          LoadPreferences()
          RefreshOptionsUI()
          ' The date range is kept per entity under the key EntityName followed by
          ' ".Filter.CurrentDateRange". It must be read after LoadPreferences so that it reflects
          ' what the dialog just saved.
          Dim DateRange As String = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange")
          ' An empty stored value selects row 0. Any other value is the stored string converted
          ' implicitly to the row index, so "3" selects row 3.
          GridEX_DateRange.Row = IIf(DateRange = String.Empty, 0, DateRange)
          RefreshList()
          Return Windows.Forms.DialogResult.OK
        End If
      End Using
    Catch ex As Exception
      LogError.Write(ex, "OpenFilters")
    End Try
  End Function

#End Region

#Region "++++++++++++++++++++++++ PRINT SINGLE ++++++++++++++++++++++++"

  ''' <summary>
  ''' Merges each selected grid record into a document template through the print dialog.
  ''' CreateTypeDefault is passed through to that dialog. With no selection the method only shows a
  ''' message. If the framework is logged off it tries to log on with the startup credentials, and
  ''' it does nothing further if that fails. Errors are logged under "MergeDocument".
  ''' </summary>
  Friend Sub OpenDialogPrint(ByVal CreateTypeDefault As Integer)
    Dim bHandlersRemoved As Boolean = False
    Dim oCursor As Cursor = Cursor.Current
    Try
      If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
        Windows.Forms.MessageBox.Show("Please select a row from the list to merge into the template.", _
                                                        "Gallanex.UI.Impact.v5",
                                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If
      If Not HostFramework.IsLoggedOn Then
        HostFrameworkLogOn(StartupPadfile, StartupUsername, Startuppw)
      End If
      If HostFramework.IsLoggedOn Then

        ' Host application handlers stay detached while the dialogs and updates run. The flag lets
        ' the Finally block reattach them, close the progress bar and restore the cursor only when
        ' they were actually removed.
        RemoveHostAppplicationHandlers()
        bHandlersRemoved = True

        ' set up
        If usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
          ' The progress bar appears only for more than five selected items. Its maximum is the
          ' selection count, and it advances once for each record row.
          oProgressBar = New Gallanex.Common.Utilities.frmProgressBar()
          oProgressBar.Text = "Gallanex.UI.Impact.v5: Merging"
          oProgressBar.Visible = True
          oProgressBar.ProgressBar1.Value = 0
          oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.SelectedItems.Count
          oProgressBar.Show()
          oProgressBar.Refresh()
        End If

        ' The cursor saved on entry is put back after the loop, also when an exception ends it.
        Cursor.Current = Cursors.WaitCursor

        ' set up
        Dim oSelectedItem As GridEXSelectedItem
        ' intRowCount counts every selected item in order, record or not, and is passed to the
        ' dialog with the total count. Its value of 1 is what triggers the first dialog below.
        Dim intSelectedCount As Integer = usrGridExGeneric.GridEX.SelectedItems.Count
        Dim intRowCount As Integer = 0
        Dim bMultiRow As Boolean = False

        For Each oSelectedItem In usrGridExGeneric.GridEX.SelectedItems
          intRowCount = intRowCount + 1

          ' is row
          If oSelectedItem.RowType = RowType.Record Then

            ' The bar is only stepped while it is visible.
            If Not oProgressBar Is Nothing Then
              If oProgressBar.Visible Then
                oProgressBar.ProgressBar1.PerformStep()
              End If
            End If

            ' Only the variables that match HostTableName are filled. The rest go to the print
            ' dialog as Nothing.
            Dim oSelectedSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing 'SubEntity
            Dim oSelectedEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing 'Enitity Record ie  Property
            Dim oSelectedEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing 'Enitity Manager ie Propertymanager
            Dim oContact As Contact = Nothing
            Dim oCompany As Company = Nothing
            Dim oGroup As Group = Nothing
            Dim oOpportunity As Opportunity = Nothing
            Dim oActivity As Activity = Nothing
            ' Contact, company, group, opportunity and activity tables resolve only their own
            ' entity from the selected row. The custom sub-entity case and every other table take
            ' contact, company, group and opportunity from the application's current state.
            ' Activity is set only for activity rows.
            Select Case HostTableName
              Case Gallanex.Common.Classes.ACTData.ACTTableName.Contact
                oContact = GetContact(oSelectedItem.GetRow())
              Case Gallanex.Common.Classes.ACTData.ACTTableName.Company
                oCompany = GetCompany(oSelectedItem.GetRow())
              Case Gallanex.Common.Classes.ACTData.ACTTableName.Group
                oGroup = GetGroup(oSelectedItem.GetRow())
              Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity
                oOpportunity = GetOpportunity(oSelectedItem.GetRow())
              Case Gallanex.Common.Classes.ACTData.ACTTableName.Activity
                oActivity = GetActivity(oSelectedItem.GetRow())
              Case Gallanex.Common.Classes.ACTData.ACTTableName.CustomSubEntity

                ' A selected sub-entity is required. Throwing here ends the whole loop, and the
                ' exception goes to the log.
                oSelectedSubEntity = GetCustomSubEntity(oSelectedItem.GetRow())
                If oSelectedSubEntity Is Nothing Then Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("OpenDialogPrint: CurrentSubEntityItem returned nothing")
                ' The parent item and its manager are looked up from the sub-entity through
                ' EntityManager, and both are handed to the print dialog.
                oSelectedEntityItem = Classes.CustomSubEntity.GetParentEntityItem(HostFramework, oSelectedSubEntity, EntityManager) 'Property
                oSelectedEntityManager = Classes.CustomSubEntity.GetParentEntityManager(HostFramework, oSelectedSubEntity, EntityManager) 'Property Manager
                oContact = HostApplication.ApplicationState.CurrentContact
                oCompany = HostApplication.ApplicationState.CurrentCompany
                oGroup = HostApplication.ApplicationState.CurrentGroup
                oOpportunity = HostApplication.ApplicationState.CurrentOpportunity

              Case Else
                oContact = HostApplication.ApplicationState.CurrentContact
                oCompany = HostApplication.ApplicationState.CurrentCompany
                oGroup = HostApplication.ApplicationState.CurrentGroup
                oOpportunity = HostApplication.ApplicationState.CurrentOpportunity

            End Select

            Using oForm As Gallanex.Common.DocEngine.frmDialogPrintEntity = New Gallanex.Common.DocEngine.frmDialogPrintEntity(HostApplication, HostFramework, _
                                                                                EntityViewMode, _
                                                                                      EntityTabMode, HostTableName, String.Empty, Nothing, _
                                                                                      oSelectedSubEntity, EntityManager, _
                                                                                      oSelectedEntityItem, oSelectedEntityManager, EntityList, EntityManager, _
                                                                                     oActivity, oOpportunity, oContact, oCompany, oGroup, Preferences, PreferencesEntity, CreateTypeDefault, intSelectedCount, intRowCount)

                ' The first selected item always shows the dialog, and its UseSettingForAllRows
                ' answer sets bMultiRow. With 3 rows selected and that option ticked, rows 2 and 3
                ' print straight away. Without it, each row shows the dialog again. Cancelling any
                ' dialog stops the loop, and rows already printed stay printed.
                If intRowCount = 1 Then 'if single record show form
                  If oForm.ShowDialog() = DialogResult.OK Then
                    bMultiRow = oForm.UseSettingForAllRows
                  Else
                    Exit For
                  End If
                ElseIf bMultiRow = False Then 'if multi record and flag not set ask each time
                  If oForm.ShowDialog() = DialogResult.OK Then
                  Else
                    Exit For
                  End If
                Else
                  ' Prints with the settings carried from the first dialog and shows no form.
                  oForm.PrintDocument()
                End If
            End Using
          ElseIf usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
            Windows.Forms.MessageBox.Show("Please select a row from the list to merge into the template.", _
                                                            "Gallanex.UI.Impact.v5",
                                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
          End If
        Next

      End If

    Catch ex As Exception
      LogError.Write(ex, "MergeDocument")
    Finally
      ' remove      
      If bHandlersRemoved Then
        ' Each cleanup step runs only if the handlers were removed. An early exit for an empty
        ' selection or a failed logon touches none of them.
        If Not oProgressBar Is Nothing Then oProgressBar.Close()
        AddHostAppplicationHandlers()
        Cursor.Current = oCursor
      End If
    End Try
  End Sub

#End Region

#Region "GRIDEX EDIT CHECK"

  ''' <summary>
  ''' Allow must be exactly "TRUE", in upper case. Any other string turns grid editing off. The
  ''' grid-wide flag is set even when the host is missing or logged off, but column types change
  ''' only while logged on.
  ''' </summary>
  Private Sub Gridex_AllowEdit(ByVal Allow As String)

    Try

      If Allow = "TRUE" Then
        usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
      Else
        usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
      End If

      If HostApplication Is Nothing Then Exit Sub
      If Not HostFramework.IsLoggedOn Then Exit Sub

      ' Each field descriptor of the entity is compared with every grid column. The cost is
      ' therefore the number of fields times the number of columns.
      For Each field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()
        For Each c As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
          ' The ScheduledWith column is a text column while editing is on and an image column
          ' while it is off, whatever field is being checked.
          If c.DataMember = "ScheduledWith" Then
            If Allow = "TRUE" Then
              c.ColumnType = Janus.Windows.GridEX.ColumnType.Text
            Else
              c.ColumnType = Janus.Windows.GridEX.ColumnType.Image
            End If
          End If

          ' Fields are matched to columns by name against the column key, ignoring case.
          If field.Name.ToUpper = c.Key.ToUpper Then
            Dim Fieldtype As Act.Framework.Database.FieldDataType = field.ACTFieldType
            ' Only Boolean and Text fields switch between a text column when editing and an image
            ' column when not.
            If Fieldtype = FieldDataType.Boolean Or Fieldtype = Act.Framework.Database.FieldDataType.Text Then
              If Allow = "TRUE" Then
                c.ColumnType = Janus.Windows.GridEX.ColumnType.Text
              Else
                c.ColumnType = Janus.Windows.GridEX.ColumnType.Image
              End If
            End If

            ' A field that is not read-only gets a combo editor whether Allow is on or off.
            ' Read-only fields keep their current edit type.
            Dim IsReadOnly As Boolean = field.IsReadOnly
            If IsReadOnly Then
            Else
              c.EditType = Janus.Windows.GridEX.EditType.Combo
            End If


          End If
        Next
      Next
    Catch ex As Exception
      LogError.Write(ex, "Gridex_AllowEdit")
    End Try


  End Sub

#End Region

#Region "GRIDEX HANDLERS"

  ''' <summary>
  ''' Saves the grid layout after a column auto-size.
  ''' </summary>
  Private Sub GridEX_ColumnAutoSize(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
    LayoutSaveGridEx()
  End Sub

  ''' <summary>
  ''' Detaches first so that repeated calls do not subscribe any handler twice, since removing a
  ''' handler that is not attached has no effect.
  ''' </summary>
  Friend Sub GridEXAddHandlers()
    GridEXRemoveHandlers()
    AddHandler usrGridExGeneric.GridEX.MouseDown, AddressOf GridEX1_MouseDown
    AddHandler usrGridExGeneric.GridEX.MouseMove, AddressOf GridEX1_MouseMove
    AddHandler usrGridExGeneric.GridEX.DeletingRecords, AddressOf GridEX1_DeletingRecords
    AddHandler usrGridExGeneric.GridEX.SortKeysChanged, AddressOf GridEX1_SortKeysChanged
    AddHandler usrGridExGeneric.GridEX.ColumnHeaderClick, AddressOf GridEX1_ColumnHeaderClick
    AddHandler usrGridExGeneric.GridEX.CurrentLayoutChanging, AddressOf GridEX_Files_CurrentLayoutChanging
    ' Select mode wires only the double-click handler that picks a row. Every other mode wires the
    ' editing, link, selection and double-click handlers. EntityViewMode must not change between
    ' attach and detach, or the wrong set of handlers would be removed.
    If EntityViewMode = GallanexEnumorators.EntityViewMode.SelectMode Then
      AddHandler usrGridExGeneric.GridEX.DoubleClick, AddressOf GridEX1_DoubleClickSelected
    Else
      AddHandler usrGridExGeneric.GridEX.CellUpdated, AddressOf GridEX1_CellUpdated
      AddHandler usrGridExGeneric.GridEX.CellValueChanged, AddressOf GridEX1_CellValueChanged
      AddHandler usrGridExGeneric.GridEX.ColumnButtonClick, AddressOf GridEX1_ColumnButtonClick
      AddHandler usrGridExGeneric.GridEX.InitCustomEdit, AddressOf GridEX1_InitCustomEdit
      AddHandler usrGridExGeneric.GridEX.EndCustomEdit, AddressOf GridEX1_EndCustomEdit
      AddHandler usrGridExGeneric.GridEX.EditingCell, AddressOf GridEX1_EditingCell
      AddHandler usrGridExGeneric.GridEX.LinkClicked, AddressOf GridEX1_LinkClicked
      AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
      AddHandler usrGridExGeneric.GridEX.ParseEditValue, AddressOf GridEX1_ParseEditValue
      AddHandler usrGridExGeneric.GridEX.DoubleClick, AddressOf GridEX1_DoubleClick
    End If
    ' These handlers are attached in every view mode.
    AddHandler usrGridExGeneric.GridEX.KeyDown, AddressOf GridEX1_KeyDown
    AddHandler usrGridExGeneric.GridEX.FormattingRow, AddressOf GridEX1_FormattingRow
    AddHandler usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
    AddHandler usrGridExGeneric.GridEX.GroupsChanged, AddressOf GridEX1_GroupsChanged
    AddHandler usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX1_ColumnMoved
    AddHandler usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf GridEX1_ColumnAutoSize
    AddHandler usrGridExGeneric.GridEX.ClientSizeChanged, AddressOf GridEX_ClientSizeChanged
    AddHandler usrGridExGeneric.GridEX.DragLeave, AddressOf GridEX_DragLeave
    AddHandler usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX_ColumnMoved
    AddHandler usrGridExGeneric.GridEX.RegionChanged, AddressOf GridEX_RegionChanged
    AddHandler usrGridExGeneric.GridEX.SizeChanged, AddressOf GridEX_SizeChanged
    AddHandler usrGridExGeneric.GridEX.SizingColumn, AddressOf GridEX_SizingColumn
  End Sub

  ''' <summary>
  ''' Detaches the same handler groups by the same EntityViewMode test that GridEXAddHandlers uses.
  ''' </summary>
  Friend Sub GridEXRemoveHandlers()
    RemoveHandler usrGridExGeneric.GridEX.MouseDown, AddressOf GridEX1_MouseDown
    RemoveHandler usrGridExGeneric.GridEX.MouseMove, AddressOf GridEX1_MouseMove
    RemoveHandler usrGridExGeneric.GridEX.DeletingRecords, AddressOf GridEX1_DeletingRecords
    RemoveHandler usrGridExGeneric.GridEX.SortKeysChanged, AddressOf GridEX1_SortKeysChanged
    RemoveHandler usrGridExGeneric.GridEX.ColumnHeaderClick, AddressOf GridEX1_ColumnHeaderClick
    RemoveHandler usrGridExGeneric.GridEX.CurrentLayoutChanging, AddressOf GridEX_Files_CurrentLayoutChanging
    If EntityViewMode = GallanexEnumorators.EntityViewMode.SelectMode Then
      RemoveHandler usrGridExGeneric.GridEX.DoubleClick, AddressOf GridEX1_DoubleClickSelected
    Else
      RemoveHandler usrGridExGeneric.GridEX.CellUpdated, AddressOf GridEX1_CellUpdated
      RemoveHandler usrGridExGeneric.GridEX.CellValueChanged, AddressOf GridEX1_CellValueChanged
      RemoveHandler usrGridExGeneric.GridEX.ColumnButtonClick, AddressOf GridEX1_ColumnButtonClick
      RemoveHandler usrGridExGeneric.GridEX.InitCustomEdit, AddressOf GridEX1_InitCustomEdit
      RemoveHandler usrGridExGeneric.GridEX.EndCustomEdit, AddressOf GridEX1_EndCustomEdit
      RemoveHandler usrGridExGeneric.GridEX.EditingCell, AddressOf GridEX1_EditingCell
      RemoveHandler usrGridExGeneric.GridEX.LinkClicked, AddressOf GridEX1_LinkClicked
      RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
      RemoveHandler usrGridExGeneric.GridEX.ParseEditValue, AddressOf GridEX1_ParseEditValue
      RemoveHandler usrGridExGeneric.GridEX.DoubleClick, AddressOf GridEX1_DoubleClick
    End If
    RemoveHandler usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf GridEX_ColumnAutoSize
    RemoveHandler usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX_ColumnAutoSize
    RemoveHandler usrGridExGeneric.GridEX.KeyDown, AddressOf GridEX1_KeyDown
    RemoveHandler usrGridExGeneric.GridEX.FormattingRow, AddressOf GridEX1_FormattingRow
    RemoveHandler usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
    RemoveHandler usrGridExGeneric.GridEX.GroupsChanged, AddressOf GridEX1_GroupsChanged
    RemoveHandler usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX1_ColumnMoved
    RemoveHandler usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf GridEX1_ColumnAutoSize
    RemoveHandler usrGridExGeneric.GridEX.ClientSizeChanged, AddressOf GridEX_ClientSizeChanged
    RemoveHandler usrGridExGeneric.GridEX.DragLeave, AddressOf GridEX_DragLeave
    RemoveHandler usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX_ColumnMoved
    RemoveHandler usrGridExGeneric.GridEX.RegionChanged, AddressOf GridEX_RegionChanged
    RemoveHandler usrGridExGeneric.GridEX.SizeChanged, AddressOf GridEX_SizeChanged
    RemoveHandler usrGridExGeneric.GridEX.SizingColumn, AddressOf GridEX_SizingColumn
  End Sub

#End Region

#Region "GRIDEX MOVE ROW UP DOWN"

  ''' <summary>
  ''' Lowers the current row's position value by one. It writes the new value to the sub-entity
  ''' through the "PositionInList" field descriptor, saves it, and then mirrors it into the grid's
  ''' data row so the grid matches the stored record.
  ''' </summary>
  Private Sub GridExRowMoveUp()
    Dim NewPostion As Integer
    Try
      ' The position column is found by PositionInListColumnKey in upper case, while the stored
      ' field is found by its "PositionInList" alias.
      Dim StrField As String = PositionInListColumnKey.ToUpper
      NewPostion = usrGridExGeneric.GridEX.GetRow().DataRow.item(StrField) - 1
      ' A row at position 3 moves to 2. A row at position 0 would become -1, fails the check, and
      ' stays put.
      If NewPostion >= 0 AndAlso NewPostion <= usrGridExGeneric.GridEX.RowCount Then
        Dim Field As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManager)
        Dim oItem As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow())
        If Not Field Is Nothing Then
          Field.SetValue(oItem, NewPostion)
          oItem.Update()
          ' The grid cell is updated only after Update succeeds. A permission error therefore
          ' leaves the displayed position unchanged.
          usrGridExGeneric.GridEX.GetRow().DataRow.item(StrField) = NewPostion
        End If
      End If
    Catch ex As Act.Framework.PermissionDeniedException
      ' Permission errors are shown to the user. Any other failure in the move ends it and is
      ' logged.
      MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Catch ex As Exception
      LogError.Write(ex, "GridExRowMoveUp")
    End Try
  End Sub

  ''' <summary>
  ''' Works like GridExRowMoveUp, but raises the position by one. A row whose position already
  ''' equals the grid's row count would go past it and is left unchanged.
  ''' </summary>
  Private Sub GridExRowMoveDown()
    Dim NewPostion As Integer
    Try
      Dim StrField As String = PositionInListColumnKey.ToUpper
      NewPostion = usrGridExGeneric.GridEX.GetRow().DataRow.item(StrField) + 1
      If NewPostion <= usrGridExGeneric.GridEX.RowCount Then
        Dim Field As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManager)
        Dim oItem As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow())
        If Not Field Is Nothing Then
          Field.SetValue(oItem, NewPostion)
          oItem.Update()
          usrGridExGeneric.GridEX.GetRow().DataRow.item(StrField) = NewPostion
        End If
      End If
    Catch ex As Act.Framework.PermissionDeniedException
      MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Catch ex As Exception
      LogError.Write(ex, "GridExRowMoveDown")
    End Try
  End Sub

#End Region

#Region "GRIDEX Datetime string edit"

  Private Sub GridEX1_ParseEditValue(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ParseEditValueEventArgs)
    ' On the new-record row the typed value is used exactly as entered, skipping the grid's own
    ' conversion. Existing rows keep the normal parsing.
    If e.Row.RowType = RowType.NewRecord Then e.ConvertedValue = e.Value
  End Sub

#End Region

#Region "GRIDEX ADJUST SCREEN "

  ''' <summary>
  ''' Saves the grid layout each time a column is moved.
  ''' </summary>
  Private Sub GridEX1_ColumnMoved(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
    LayoutSaveGridEx()
  End Sub

#End Region

#Region "GRIDEX COLUMNAUTOSIZE RESET ALL"


  ''' <summary>
  ''' Column auto-size and column sizing both save all preferences, not just the grid layout.
  ''' </summary>
  Private Sub GridEX1_ColumnAutoSize(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
    SavePreferences()
  End Sub

  ''' <summary>
  ''' Saves preferences while a column is being sized.
  ''' </summary>
  Private Sub GridEX1_SizingColumn(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.SizingColumnEventArgs)
    SavePreferences()
  End Sub


#End Region

End Class
