' Merges the grid's selected rows into documents through the print dialog, switches the grid
' between editable and read-only styling, wires and unwires the grid's event handlers, moves a
' row's list position up or down and saves it, and saves layout or preferences when columns
' change. OpenDialogPrint walks the selection row by row and resolves the Act records for each row
' from HostTableName. It passes them to frmDialogPrintEntity and prints, while the host
' application handlers are detached and a shared progress window is shown. AddGridEXHandlers
' always clears the grid's subscriptions through RemoveGridEXHandlers before adding them again.
' Both methods pick the editing handlers from EntityViewMode.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports system.data
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlClient

Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.TimeLine

Imports Act.Framework.IMAS
Imports Act.Framework.ActIMASApplication
Imports Act.Framework.Directories
Imports Act.Shared.Communications
Imports Act.Framework.Activities
Imports Act.Framework.Activities.Activity.CompletionStates
Imports Act.Framework.CustomEntities
Imports Act.Framework.EntityTypes
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Properties
Imports Act.UI.Forms
Imports Act.Framework.Sales
Imports Act.Framework.Currencies
Imports Act.Framework.MutableEntities
Imports Act.Framework.Search
Imports Act.Framework.EntityRoles
Imports Act.Framework.Sales.Invoice.InvoicingMode
Imports Act.Framework.Groups
Imports Act.Framework.Data
Imports Act.Framework.Data.SqlClient
Imports Act.UI

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Classes.CustomSubEntityRelations
Imports Gallanex.Common.Classes.CustomSubEntitySql
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.ImpactCustomFunctions
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridEXExporter
Imports Gallanex.Common.GridEx.GridEXPrint
Imports Gallanex.Common.GridEx.GallanexGridEX
Imports Gallanex.Common.GridEx.GallanexColumn
Imports Gallanex.Common.GridEx.GallanexGridEXFilter
Imports Gallanex.Common.GridEx.GallanexGridEXOLD

Imports Gallanex.UI.Mail
Imports Gallanex.Common.Toolkit.Mail.UIMailFunctions
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.ShowMessageUI
Imports Gallanex.Common.Reporting.ReportFunctions

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Print "

    ''' <summary>
    ''' Open the Merge Dialog box for the current sub entity item
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OpenDialogPrint(ByVal CreateTypeDefault As Integer)
        Dim oCursor As Cursor = Nothing
        Dim bUseSettingForAllRows As Boolean
        ' Set only after the host handlers are detached; the Finally block checks it so handlers
        ' are re-attached, the progress window closed and the cursor restored only when this
        ' method detached them, and not when logon failed or the selection was empty.
        Dim bHandlersRemoved As Boolean = False

        ' With nothing selected the user gets a message and the method returns before any state
        ' changes, so the Finally block does nothing.
        Try
            'check user has at least one row selected and exists
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Windows.Forms.MessageBox.Show("Please select a row from the list to merge into the template.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub

            'check Act logged on
            If Not HostFramework.IsLoggedOn Then HostFrameworkLogOn(StartupPadfile, StartupUsername, Startuppw)

            'does Act still shoen on
            If HostFramework.IsLoggedOn Then

                ' Host application events are detached for the whole merge and re-attached in the
                ' Finally block, including when an exception ends the loop.
                RemoveHostAppplicationHandlers()
                bHandlersRemoved = True
                'progress bar
                oProgressBar = Nothing

                'Set the cursor to Wait
                oCursor = Cursor.Current
                ' The previous cursor is kept in oCursor and restored in Finally.
                Cursor.Current = Cursors.WaitCursor

                ' RowCount is the whole selection and Count is the 1-based position in it; both go
                ' to the dialog, and the first-row logic below depends on Count.
                Dim RowCount As Integer = usrGridExGeneric.GridEX.SelectedItems.Count
                Dim Count As Integer = 0

                bUseSettingForAllRows = False

                ' Loop through each selected row.
                For Each oGridEXSelectItem As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems

                    ' Count is incremented before the record-type check, so non-record selected
                    ' items such as group rows also advance it, and the Count = 1 branch below
                    ' runs only when the first selected item is a record.
                    Count += 1

                    'is the row a record row
                    If Not oGridEXSelectItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                        If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Windows.Forms.MessageBox.Show("Please select a row from the list to merge into the template.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Non-record rows produce no dialog and no print; the loop moves on to the
                        ' next selected item.
                        Continue For
                    End If

                    ' Get the entity instance for the selected row.
                    Dim oCurrentEntity As CustomSubEntityGallanex = Nothing
                    Dim oParentItem As CustomSubEntityGallanex = Nothing
                    Dim oParentManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                    Dim oCurrentContact As Contact = Nothing
                    Dim oCurrentCompany As Company = Nothing
                    Dim oCurrentGroup As Group = Nothing
                    Dim oCurrentOpp As Opportunity = Nothing
                    Dim oCurrentActivity As Activity = Nothing

                    ' Only the Act object that matches the host table is read from the grid row;
                    ' the others stay Nothing unless the CustomSubEntity or Else branch fills them
                    ' from the host's current records.
                    Select Case HostTableName
                        Case ACTTableName.Contact
                            oCurrentContact = GetContact(oGridEXSelectItem.GetRow)
                        Case ACTTableName.Company
                            oCurrentCompany = GetCompany(oGridEXSelectItem.GetRow)
                        Case ACTTableName.Group
                            oCurrentGroup = GetGroup(oGridEXSelectItem.GetRow)
                        Case ACTTableName.Opportunity
                            oCurrentOpp = GetOpportunity(oGridEXSelectItem.GetRow)
                        Case ACTTableName.Activity
                            oCurrentActivity = GetActivity(oGridEXSelectItem.GetRow)
                            Dim oActivityParentItem As CustomSubEntityGallanex = Nothing
                            ' The linked extended entity is looked up only when an extended entity
                            ' manager exists; otherwise oCurrentEntity stays Nothing and only the
                            ' activity is passed to the dialog.
                            If Not EntityManagerExtended Is Nothing Then

                                oCurrentEntity = Gallanex.Common.Classes.CustomSubEntityRelations.getActivityExtenedEntity(HostFramework, Me.EntityDataMode, oCurrentActivity, EntityManagerExtended, EntityManagerRelation, _
                                                                         Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManagerExtended))

                            End If

                        Case ACTTableName.CustomSubEntity

                            'Get the current sub entity
                            oCurrentEntity = GetCustomSubEntity(oGridEXSelectItem.GetRow)
                            ' This exception is not caught per row; it reaches the outer handler,
                            ' is logged, and stops the merge for all remaining rows.
                            If oCurrentEntity Is Nothing Then Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("OpenDialogPrint: CurrentSubEntityItem returned nothing")
                            'Get the parent entity
                            oParentItem = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityItem(HostFramework, oCurrentEntity, EntityManager)
                            oParentManager = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityManager(HostFramework, oCurrentEntity, EntityManager)

                            'the sub entity could be linked to a parent thas different to the presented object in the component 
                            oCurrentContact = HostApplication.ApplicationState.CurrentContact
                            ' The parent item and parent manager come from the sub entity itself,
                            ' while contact, company, group and opportunity come from the host's
                            ' current records.
                            oCurrentCompany = HostApplication.ApplicationState.CurrentCompany
                            oCurrentGroup = HostApplication.ApplicationState.CurrentGroup
                            oCurrentOpp = HostApplication.ApplicationState.CurrentOpportunity

                        ' For any other host table, no record is read from the row; the dialog
                        ' gets the host's current contact, company, group and opportunity.
                        Case Else

                            oCurrentContact = HostApplication.ApplicationState.CurrentContact
                            oCurrentCompany = HostApplication.ApplicationState.CurrentCompany
                            oCurrentGroup = HostApplication.ApplicationState.CurrentGroup
                            oCurrentOpp = HostApplication.ApplicationState.CurrentOpportunity

                    End Select

                    ' Create a new windows for the new entity.
                    Using oDialogPrintEntity As New frmDialogPrintEntity(HostApplication, HostFramework, _
                                                                           EntityViewMode, EntityTabMode, HostTableName, _
                                                                           String.Empty, Nothing, _
                                                                           oCurrentEntity, EntityManager, oParentItem, oParentManager, EntityList, EntityManager, _
                                                                           oCurrentActivity, oCurrentOpp, oCurrentContact, oCurrentCompany, oCurrentGroup, _
                                                                           Preferences, PreferencesEntity, _
                                                                           CreateTypeDefault, RowCount, Count, oWord)

                        'if this is the first row then test the seeting for all other rows
                        If Count = 1 Then
                            ' The first record row always shows the dialog, owned by the host
                            ' application window, and its "use for all rows" choice is saved for
                            ' the later rows.
                            If oDialogPrintEntity.ShowDialog(HostApplication) = DialogResult.OK Then
                                bUseSettingForAllRows = oDialogPrintEntity.UseSettingForAllRows
                            Else
                                ' Cancelling the dialog on any row ends the loop, so neither that
                                ' row nor any later row is printed.
                                Exit For
                            End If
                        Else    'skip this if user has requested this setting used for all other rows
                            ' Later rows show the dialog again only when the user did not choose
                            ' to reuse the first row's settings; with that choice each remaining
                            ' row prints straight away.
                            If bUseSettingForAllRows = False Then
                                If oDialogPrintEntity.ShowDialog = DialogResult.OK Then

                                Else
                                    Exit For
                                End If
                            End If
                        End If

                        ' Errors in the progress display or in printing are swallowed per row, so
                        ' one failed document does not stop the remaining rows.
                        Try

                            'progress bar
                            If oProgressBar Is Nothing Then
                                ' The progress window is created on the first row that reaches
                                ' printing, because the field was reset to Nothing before the
                                ' loop.
                                oProgressBar = New frmProgressBar
                                oProgressBar.Text = "Impact Suite: Merging"
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                ' The maximum counts every selected item, including non-record
                                ' rows, while PerformStep runs once per row that reaches printing.
                                oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.SelectedItems.Count
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If
                            If Not oProgressBar Is Nothing Then

                                If oProgressBar.Visible = True Then
                                    If Not oCurrentContact Is Nothing Then
                                        oProgressBar.Text = "Impact Suite: Merging " & oCurrentContact.FullName
                                    End If

                                    ' Example: three selected records with "use for all rows"
                                    ' chosen on the first dialog show one dialog, step the bar
                                    ' three times and print three documents.
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If
                            End If

                            ' Prints with the settings held by this row's dialog instance, whether
                            ' or not the dialog was shown for this row.
                            oDialogPrintEntity.PrintDocument()

                        Catch ex As System.Exception
                            'Do nothing
                        End Try

                    End Using
                Next

                ' The progress window is closed after the loop, also when an exception reaches
                ' the outer handler.

                If ComponentStyle = ComponentStyle.MDIChild Then
                End If

            End If

        Catch ex As System.Exception
            ' Any exception outside the per-row Try, such as a failed entity lookup, ends the
            ' merge and is logged under "MergeDocument".
            LogError.Write(ex, "MergeDocument")
        Finally
            ' Cleanup runs only when the handlers were detached above; the progress field keeps
            ' its reference after being closed.
            If bHandlersRemoved Then
                If Not oProgressBar Is Nothing Then oProgressBar.Close()

                AddHostAppplicationHandlers()

                'set cursor back to normal
                Cursor.Current = oCursor
            End If
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Only the exact string "TRUE" turns editing on; any other value, including "true" or Nothing,
    ''' makes the grid read-only.
    ''' </summary>
    Private Sub GridexSetEditMode(ByVal Allow As String)
        Try
            If Allow = "TRUE" Then
                usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                usrGridExGeneric.GridEX.RootTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                ' The cast gives access to the grid's default text box context menu, which is
                ' shown only in edit mode.
                CType(usrGridExGeneric.GridEX, Janus.Windows.Common.ITextBoxOwner).UseDefaultMenu = True
                usrGridExGeneric.GridEX.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                usrGridExGeneric.GridEX.FocusCellFormatStyle.BackColor = Color.White
                usrGridExGeneric.GridEX.FocusCellFormatStyle.BackColorGradient = Color.White
                usrGridExGeneric.GridEX.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
                usrGridExGeneric.GridEX.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)
                CType(usrGridExGeneric.GridEX, Janus.Windows.Common.ITextBoxOwner).UseDefaultMenu = True
            Else
                usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
                usrGridExGeneric.GridEX.RootTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
                CType(usrGridExGeneric.GridEX, Janus.Windows.Common.ITextBoxOwner).UseDefaultMenu = False
                usrGridExGeneric.GridEX.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False

                ' In read-only mode the focused cell gets a light blue vertical gradient instead
                ' of the white used while editing, and row headers are hidden.
                usrGridExGeneric.GridEX.FocusCellFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
                usrGridExGeneric.GridEX.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
                usrGridExGeneric.GridEX.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
                usrGridExGeneric.GridEX.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)
                CType(usrGridExGeneric.GridEX, Janus.Windows.Common.ITextBoxOwner).UseDefaultMenu = False
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridexSetEditMode")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the grid layout when a column is auto-sized; the handler that AddGridEXHandlers
    ''' attaches for ColumnAutoSize is GridEX1_ColumnAutoSize, which saves preferences instead.
    ''' </summary>
    Private Sub GridEX_ColumnAutoSize(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        LayoutSaveGridEx()
    End Sub

    ''' <summary>
    ''' Clicking a group header in the group-by box flips that group's sort order between ascending
    ''' and descending, matching groups by the column's DataMember and stopping at the first match;
    ''' errors are ignored without logging.
    ''' </summary>
    Private Sub GridEX_GroupByBoxHeaderClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.GroupActionEventArgs)
        Try
            For Each oGroup As Janus.Windows.GridEX.GridEXGroup In usrGridExGeneric.GridEX.RootTable.Groups
                If e.Group.Column.DataMember = oGroup.Column.DataMember Then
                    If oGroup.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                        oGroup.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
                    Else
                        oGroup.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
                    End If
                    Exit For
                End If
            Next

        Catch ex As System.Exception
        End Try
    End Sub

#Region "GridEX Handlers"


    ''' <summary>
    ''' Holding this delegate in a read-only field means AddHandler and RemoveHandler use the same
    ''' delegate instance for BackColorChanged, so removal matches what was added.
    ''' </summary>
    Private ReadOnly mBackColorChangedHandler As EventHandler = AddressOf sssss

    ''' <summary>
    ''' Has no parameters, which Visual Basic's relaxed delegate conversion allows for an
    ''' EventHandler; it only declares a local.
    ''' </summary>
    Private Sub sssss()
        Dim sValue As String = ""
    End Sub

    ''' <summary>
    ''' Attaches the grid events. Mouse, key, header, layout, grouping, row formatting, filter and
    ''' current-cell events are attached in every mode; CustomSearch mode adds only a selecting
    ''' double-click, and other modes add the cell editing, link, selection and double-click
    ''' handlers.
    ''' </summary>
    Friend Sub AddGridEXHandlers()

        'Add handlers
        Try
            ' Removing first means repeated calls leave each handler subscribed once instead of
            ' firing it several times per event.
            RemoveGridEXHandlers()

            'Errors
            AddHandler usrGridExGeneric.GridEX.BackColorChanged, mBackColorChangedHandler

            AddHandler usrGridExGeneric.GridEX.MouseDown, AddressOf Me.GridEX1_MouseDown
            AddHandler usrGridExGeneric.GridEX.MouseMove, AddressOf Me.GridEX1_MouseMove

            'both modes
            AddHandler usrGridExGeneric.GridEX.DeletingRecords, AddressOf Me.GridEX1_DeletingRecords

            'header event
            AddHandler usrGridExGeneric.GridEX.SortKeysChanged, AddressOf GridEX1_SortKeysChanged
            AddHandler usrGridExGeneric.GridEX.ColumnHeaderClick, AddressOf Me.GridEX1_ColumnHeaderClick

            AddHandler usrGridExGeneric.GridEX.CurrentLayoutChanging, AddressOf Me.GridEX_Files_CurrentLayoutChanging

            AddHandler usrGridExGeneric.GridEX.GroupByBoxHeaderClick, AddressOf GridEX_GroupByBoxHeaderClick
            AddHandler usrGridExGeneric.GridEX.GroupsChanged, AddressOf GridEX_GroupsChanged

            'Actions
            If EntityViewMode = EntityViewMode.CustomSearch Then
                'edit
                AddHandler usrGridExGeneric.GridEX.DoubleClick, AddressOf Me.GridEX1_DoubleClickSelected
            Else
                'edit
                AddHandler usrGridExGeneric.GridEX.CellUpdated, AddressOf Me.GridEX1_CellUpdated
                ' These editing handlers are attached only outside CustomSearch mode;
                ' RemoveGridEXHandlers detaches them using the mode current at that call.
                AddHandler usrGridExGeneric.GridEX.CellValueChanged, AddressOf Me.GridEX1_CellValueChanged
                AddHandler usrGridExGeneric.GridEX.ColumnButtonClick, AddressOf Me.GridEX1_ColumnButtonClick
                AddHandler usrGridExGeneric.GridEX.InitCustomEdit, AddressOf Me.GridEX1_InitCustomEdit
                AddHandler usrGridExGeneric.GridEX.EndCustomEdit, AddressOf Me.GridEX1_EndCustomEdit
                AddHandler usrGridExGeneric.GridEX.EditingCell, AddressOf Me.GridEX1_EditingCell
                AddHandler usrGridExGeneric.GridEX.LinkClicked, AddressOf Me.GridEX1_LinkClicked
                AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf Me.GridEX1_SelectionChanged
                AddHandler usrGridExGeneric.GridEX.ParseEditValue, AddressOf Me.GridEX1_ParseEditValue
                AddHandler usrGridExGeneric.GridEX.DoubleClick, AddressOf Me.GridEX1_DoubleClick

            End If

            'both modes
            AddHandler usrGridExGeneric.GridEX.KeyDown, AddressOf Me.GridEX1_KeyDown
            AddHandler usrGridExGeneric.GridEX.KeyUp, AddressOf Me.GridEX1_KeyUp
            AddHandler usrGridExGeneric.GridEX.MouseWheel, AddressOf Me.GridEX1_MouseWheel

            'header event
            AddHandler usrGridExGeneric.GridEX.ColumnMoved, AddressOf Me.GridEX1_ColumnMoved
            AddHandler usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf Me.GridEX1_ColumnAutoSize
            AddHandler usrGridExGeneric.GridEX.SizingColumn, AddressOf Me.GridEX1_SizingColumn
            AddHandler usrGridExGeneric.GridEX.ColumnVisibleChanged, AddressOf Me.GridEX1_ColumnVisibleChanged


            AddHandler usrGridExGeneric.GridEX.FormattingRow, AddressOf Me.GridEX_FormattingRow
            Dim bSelectedContactTypeChanged As Boolean = False

            ' The explicit CancelEventHandler is matched on removal by RemoveHandler with
            ' AddressOf of the same method on the same instance.
            AddHandler usrGridExGeneric.GridEX.ApplyingFilter, New System.ComponentModel.CancelEventHandler(AddressOf GridEXSubEntity_FilterApplied)


            AddHandler usrGridExGeneric.GridEX.CurrentCellChanged, AddressOf Me.GridEX1_CurrentCellChanged


        Catch ex As System.Exception
            LogError.Write(ex, "AddGridEXHandlers")
        End Try

    End Sub

    ''' <summary>
    ''' Detaches the grid events, choosing the mode-specific set from EntityViewMode as it is at the
    ''' time of the call; removing a handler that is not attached does nothing, so calling this
    ''' first in AddGridEXHandlers is harmless.
    ''' </summary>
    Friend Sub RemoveGridEXHandlers()

        'Remove handlers
        Try


            ' Uses the stored field so the removed delegate is the instance that was added.
            RemoveHandler usrGridExGeneric.GridEX.BackColorChanged, mBackColorChangedHandler

            RemoveHandler usrGridExGeneric.GridEX.MouseDown, AddressOf Me.GridEX1_MouseDown
            RemoveHandler usrGridExGeneric.GridEX.MouseMove, AddressOf Me.GridEX1_MouseMove

            'both modes
            RemoveHandler usrGridExGeneric.GridEX.DeletingRecords, AddressOf Me.GridEX1_DeletingRecords

            'header event
            RemoveHandler usrGridExGeneric.GridEX.SortKeysChanged, AddressOf GridEX1_SortKeysChanged
            RemoveHandler usrGridExGeneric.GridEX.ColumnHeaderClick, AddressOf Me.GridEX1_ColumnHeaderClick

            RemoveHandler usrGridExGeneric.GridEX.CurrentLayoutChanging, AddressOf Me.GridEX_Files_CurrentLayoutChanging
            RemoveHandler usrGridExGeneric.GridEX.GroupByBoxHeaderClick, AddressOf GridEX_GroupByBoxHeaderClick
            RemoveHandler usrGridExGeneric.GridEX.GroupsChanged, AddressOf GridEX_GroupsChanged


            'Actions
            If EntityViewMode = EntityViewMode.CustomSearch Then
                'edit
                RemoveHandler usrGridExGeneric.GridEX.DoubleClick, AddressOf Me.GridEX1_DoubleClickSelected
            Else

                'edit
                RemoveHandler usrGridExGeneric.GridEX.CellUpdated, AddressOf Me.GridEX1_CellUpdated
                RemoveHandler usrGridExGeneric.GridEX.CellValueChanged, AddressOf Me.GridEX1_CellValueChanged
                RemoveHandler usrGridExGeneric.GridEX.ColumnButtonClick, AddressOf Me.GridEX1_ColumnButtonClick
                RemoveHandler usrGridExGeneric.GridEX.InitCustomEdit, AddressOf Me.GridEX1_InitCustomEdit
                RemoveHandler usrGridExGeneric.GridEX.EndCustomEdit, AddressOf Me.GridEX1_EndCustomEdit
                RemoveHandler usrGridExGeneric.GridEX.EditingCell, AddressOf Me.GridEX1_EditingCell
                RemoveHandler usrGridExGeneric.GridEX.LinkClicked, AddressOf Me.GridEX1_LinkClicked
                RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf Me.GridEX1_SelectionChanged
                RemoveHandler usrGridExGeneric.GridEX.ParseEditValue, AddressOf Me.GridEX1_ParseEditValue
                RemoveHandler usrGridExGeneric.GridEX.DoubleClick, AddressOf Me.GridEX1_DoubleClick

            End If

            'both modes
            RemoveHandler usrGridExGeneric.GridEX.KeyDown, AddressOf Me.GridEX1_KeyDown
            RemoveHandler usrGridExGeneric.GridEX.KeyUp, AddressOf Me.GridEX1_KeyUp
            RemoveHandler usrGridExGeneric.GridEX.MouseWheel, AddressOf Me.GridEX1_MouseWheel

            'header event
            RemoveHandler usrGridExGeneric.GridEX.ColumnMoved, AddressOf Me.GridEX1_ColumnMoved
            RemoveHandler usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf Me.GridEX1_ColumnAutoSize
            RemoveHandler usrGridExGeneric.GridEX.SizingColumn, AddressOf Me.GridEX1_SizingColumn
            RemoveHandler usrGridExGeneric.GridEX.ColumnVisibleChanged, AddressOf Me.GridEX1_ColumnVisibleChanged

            RemoveHandler usrGridExGeneric.GridEX.FormattingRow, AddressOf Me.GridEX_FormattingRow

            RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied

            RemoveHandler usrGridExGeneric.GridEX.CurrentCellChanged, AddressOf Me.GridEX1_CurrentCellChanged


        Catch ex As System.Exception
            LogError.Write(ex, "RemoveGridEXHandlers")
        End Try

    End Sub


    ''' <summary>
    ''' Lowers the current row's list position by one, writes it to the entity's "PositionInList"
    ''' field, saves the entity and then writes the same number into the grid's data row so the
    ''' display matches without a reload.
    ''' </summary>
    Private Sub GridExRowMoveUp()
        Dim oString As String
        Dim iOrder As Integer
        'custom routine for moving a GridEX row on postion up
        Try
            'get the column iname
            oString = PositionInListColumnKey.ToUpper

            ' Example: a row whose position column holds 3 becomes 2; a row holding 0 gives -1 and
            ' the bound check below exits without changes.
            iOrder = usrGridExGeneric.GridEX.GetRow.DataRow.item(oString) - 1

            'bound check
            If iOrder > usrGridExGeneric.GridEX.RowCount Then Exit Sub
            ' Only the current row's stored position is changed here; no other row is renumbered.
            If iOrder < 0 Then Exit Sub

            'set the GridEX Value
            Dim SubEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Dim currentEntity As CustomSubEntityGallanex

            'get the CustomSubEntiyFieldDescriptor 
            SubEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManager)

            'get the entity
            currentEntity = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)

            'set the value in the GridEX
            If Not SubEntityFieldDescriptor Is Nothing Then
                'set the field Value
                SubEntityFieldDescriptor.SetValue(currentEntity, iOrder)

                'save the field value
                currentEntity.Update()

                'set the GridEX value
                usrGridExGeneric.GridEX.GetRow.DataRow.item(oString) = iOrder
            End If


        Catch exPerm As Act.Framework.PermissionDeniedException
            ' A permission failure on Update is shown to the user, and the grid value is not
            ' changed because that assignment comes after Update; other errors are only logged.
            MessageBox.Show(exPerm.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.Exception
            LogError.Write(ex, "GridExRowMoveUp")
        End Try


    End Sub

    ''' <summary>
    ''' Raises the current row's list position by one and saves it to the entity and the grid row in
    ''' the same order as GridExRowMoveUp.
    ''' </summary>
    Private Sub GridExRowMoveDown()
        Dim oString As String
        Dim iOrder As Integer
        'custom routine for moving a GridEX row on position DOWN
        Try
            'get the column name
            oString = PositionInListColumnKey.ToUpper
            ' Example: with 5 rows, position 4 becomes 5, but position 5 gives 6, which exceeds
            ' RowCount, so nothing is changed.
            iOrder = usrGridExGeneric.GridEX.GetRow.DataRow.item(oString) + 1

            'bound check
            If iOrder > usrGridExGeneric.GridEX.RowCount Then Exit Sub

            'set the GridEX Value
            Dim SubEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Dim currentEntity As CustomSubEntityGallanex

            'get the CustomSubEntiyFieldDescriptor 
            SubEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManager)

            'get the entity
            currentEntity = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)

            'set the value in the GridEX
            If Not SubEntityFieldDescriptor Is Nothing Then
                'set the field Value
                SubEntityFieldDescriptor.SetValue(currentEntity, iOrder)

                'save the field value
                currentEntity.Update()

                'set the GridEX value
                usrGridExGeneric.GridEX.GetRow.DataRow.item(oString) = iOrder
            End If

        Catch exPerm As Act.Framework.PermissionDeniedException
            MessageBox.Show(exPerm.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.Exception
            LogError.Write(ex, "GridExRowMoveDown")
        End Try
    End Sub

    ''' <summary>
    ''' Attached in non-search modes but has no body, so parsing of edited values is left to the
    ''' grid.
    ''' </summary>
    Private Sub GridEX1_ParseEditValue(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ParseEditValueEventArgs)

    End Sub

    ''' <summary>
    ''' Moving a column saves the grid layout; errors are logged under this method's name.
    ''' </summary>
    Private Sub GridEX1_ColumnMoved(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try

            LayoutSaveGridEx()


        Catch ex As System.Exception
            LogError.Write(ex, "GridEX1_ColumnMoved")
        End Try
    End Sub


    ''' <summary>
    ''' Attached in all modes with an empty body, so column visibility changes cause no save here.
    ''' </summary>
    Private Sub GridEX1_ColumnVisibleChanged(sender As Object, e As ColumnActionEventArgs)

    End Sub

    ''' <summary>
    ''' This is the handler attached for ColumnAutoSize; it saves preferences rather than calling
    ''' LayoutSaveGridEx.
    ''' </summary>
    Private Sub GridEX1_ColumnAutoSize(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            SavePreferences()
        Catch ex As System.Exception
            LogError.Write(ex, "GridEX1_ColumnAutoSize")
        End Try
    End Sub

    ''' <summary>
    ''' Saves preferences whenever the grid raises SizingColumn; errors are logged instead of being
    ''' passed back to the grid.
    ''' </summary>
    Private Sub GridEX1_SizingColumn(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.SizingColumnEventArgs)
        Try
            SavePreferences()
        Catch ex As System.Exception
            LogError.Write(ex, "GridEX1_SizingColumn")
        End Try
    End Sub

#End Region


End Class
