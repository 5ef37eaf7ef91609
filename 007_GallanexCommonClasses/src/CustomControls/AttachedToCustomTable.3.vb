' Shows, in a Janus GridEX, the custom sub-entity items whose ParentEntityID matches the current
' record of EntityBindingSource, and keeps that grid in step with item edit forms. RefreshUI
' drives a reload: it loads layouts once and then preferences, unbinds the grid, rebuilds the grid
' and dataset columns from the child manager's field descriptors, and calls GetEntityList to query
' the items. RefreshEntityList then turns each item into a row of the first table of oDSsubItems,
' and SetGridExDataBinding sets the column modes and binds the grid. RefreshList runs the same row
' fill from a BackgroundWorker, so row adds, sorting and binding are marshalled to the grid's
' thread. The FormOpen flag, set by the edit form open and close handlers, decides whether
' RefreshUI may reload at all.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Common

Namespace CustomControls
    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable

        ''' <summary>
        ''' RefreshUI exits while this is False. The close handler clears it and the open handler
        ''' sets it again, each only when the edit form is for the same entity as EntityManager.
        ''' </summary>
        Private FormOpen As Boolean = True

        ''' <summary>
        ''' The same delegate instance is attached in New and detached at the start of
        ''' CheckForCustomTableName.
        ''' </summary>
        Private PaintEventHandlerGallanex As New PaintEventHandler(AddressOf AttachedToCustomTable_Paint)

        Private _EntityGridMode As AttachedToCustomTable.GridMode = GridMode.Contact
        Private _RecordGUIDColumnKey As String = String.Empty
        Private _ColorInListColumnKey As String = String.Empty

        Private _ACTVerifyContactWhenAdding As Boolean = False
        Private _OnlyAttachContacts As Boolean = False
        Private _ShowTotalRow As Boolean = False
        Private _ApplyColorRules As Boolean = True
        Private _ACTUseCurrentContacGroupCompany As Boolean = True
        Private _SQLMode As Boolean = True

        ''' <summary>
        ''' This one box is reused by every RefreshList call, while RefreshUI creates a new hidden
        ''' box on each refresh.
        ''' </summary>
        Private RTFTextBox As New RichTextBox()

        Private _CustomTable As String = String.Empty
        ''' <summary>
        ''' RefreshUI clears this before it calls LoadLayouFiles, so layouts load at most once per
        ''' instance, even if loading throws.
        ''' </summary>
        Private _NeedToLoadLayouts As Boolean = True

        ''' <summary>
        ''' Duplicates the item under the grid's current row. Its GUID is read from the
        ''' RecordGUIDColumnKey cell and the item is looked up through ChildEntityManager. The
        ''' method exits quietly when nothing is selected or there is no current row.
        ''' </summary>
        Public Sub SubItemDuplicate(ByVal mGridEX As Janus.Windows.GridEX.GridEX)
            Try
                If mGridEX.SelectedItems.Count = 0 Then Exit Sub
                'is one currently selected
                If mGridEX.GetRow(mGridEX.Row) Is Nothing Then
                    Exit Sub
                End If
                ' The GUID is parsed from the cell's text. An empty or DBNull cell gives an empty
                ' string, so New Guid throws, and the Catch below logs the error.
                Dim iGuid As Guid = New Guid(mGridEX.GetRow(mGridEX.Row).DataRow.item(RecordGUIDColumnKey).ToString())
                Dim mCustomEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(iGuid, ChildEntityManager)
                ' If the lookup returns Nothing, the duplicate is skipped without any message.
                If mCustomEntity IsNot Nothing Then
                    CustomSubEntity.SubEntityItemDuplicate(HostApplication, HostFramework, mCustomEntity, ChildEntityBindingSource, ChildEntityManager, PreferencesNetwork, PreferencesEntity, True, True)
                End If
            Catch ex As Exception
                LogError.Write(ex, "usrGridExControl:Duplicate")
            End Try
        End Sub

        ''' <summary>
        ''' Removing the paint handler first means later paints do not reach this path through that
        ''' handler. At run time, that removal is the only effect of this method.
        ''' </summary>
        Public Sub CheckForCustomTableName()
            Try
                RemoveHandler Me.Paint, PaintEventHandlerGallanex
                'If custom table is not passed then stop and explain
                If DesignMode And ACTCustomTable = String.Empty Then
                    Dim oView As New frmEntitySelect(HostApplication, HostFramework, Nothing)
                    If oView.ShowDialog = DialogResult.OK Then
                        ACTCustomTable = frmEntitySelect.GetSelectedViewName()
                    Else
                        ACTCustomTable = "(blank)"
                    End If
                End If
                ' In the designer, a docked ListBox showing the table name covers the control, and
                ' the command bar is disabled.
                If DesignMode Then
                    Dim oLabel As New ListBox()
                    oLabel.Items.Add(ACTCustomTable)
                    Controls.Add(oLabel)
                    oLabel.Dock = DockStyle.Fill
                    oLabel.Visible = True
                    oLabel.BringToFront()
                    UiCommandBar1.Enabled = False
                End If
            Catch ex As Exception
                LogError.Write(ex, "CheckForCustomTableName")
            End Try
        End Sub

        <System.ComponentModel.Category("Data"), System.ComponentModel.Editor("System.Windows.Forms.Design.DataMemberListEditor,System.Design", GetType(System.Drawing.Design.UITypeEditor))> _
        Sub New()
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            AddHandler Me.Paint, PaintEventHandlerGallanex
            ' Add any initialization after the InitializeComponent() call.
        End Sub

        ''' <summary>
        ''' Layouts are saved on every validation. Any error is swallowed, and e.Cancel is never
        ''' set, so validation is not blocked.
        ''' </summary>
        Public Sub MyBase_Validating() Handles MyBase.Validating
            Try
                Savelayouts(False)
            Catch ex As Exception
            End Try
        End Sub

        Public Sub EntityIsDirty(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        End Sub

        ''' <summary>
        ''' The sender is passed along, but RefreshUI does not read it.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub

        Private Sub frmSubEntityItemEditGallanexClose(ByVal sender As Object, ByVal e As System.EventArgs)
            If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                ' Entity names are compared case-insensitively. The cast throws if EntityManager
                ' is not a CustomEntityManager(Of CustomSubEntityGallanex), and this handler has no
                ' Try block.
                If CType(sender, frmSubEntityItemEditGallanex).GetEntityName().ToUpper = CType(EntityManager, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name.ToUpper Then
                    ' After this, RefreshUI returns at once until the open handler sets FormOpen
                    ' again.
                    FormOpen = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Mirrors the close handler. A matching entity name reopens the gate, and the grid reloads
        ''' at once.
        ''' </summary>
        Private Sub frmSubEntityItemEditGallanexOpen(ByVal sender As Object, ByVal e As EventArgs)
            If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                If CType(sender, frmSubEntityItemEditGallanex).GetEntityName().ToUpper = CType(EntityManager, Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name.ToUpper Then
                    FormOpen = True
                    RefreshUI(Nothing)
                End If
            End If
        End Sub

        Private Sub RefreshUI(ByVal sender As Object)
            Try

                'exit if the edit form is open
                If Not TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                    ' The refresh is skipped only when this control is not hosted in the edit form
                    ' itself and a usrSubEntityItemEditGallanex on the same form is in Form mode.
                    Dim SubEntityItemEditGallanexControl As usrSubEntityItemEditGallanex = ACTAPPFunctions.FindControlByName("usrSubEntityItemEditGallanex", Me.ParentForm)
                    If SubEntityItemEditGallanexControl IsNot Nothing Then
                        'this is not a panel child
                        If SubEntityItemEditGallanexControl.SplitContainerViewMode = GallanexEnumorators.SplitterMode.Form Then
                            Exit Sub
                        End If
                    End If
                End If

                ' The FormOpen gate is checked only after the form-mode check above.
                If FormOpen = False Then Exit Sub
                ' Both managers are needed to query child items. Without them, the grid and
                ' command bar are disabled and nothing is loaded.
                If EntityManager Is Nothing Or ChildEntityManager Is Nothing Then
                    GridEX_CustomTables.Enabled = False
                    UiCommandBar1.Enabled = False
                    Exit Sub
                End If

                ' Layouts load before preferences, and both load before any columns are rebuilt.
                If _NeedToLoadLayouts = True Then
                    _NeedToLoadLayouts = False
                    LoadLayouFiles()
                End If

                LoadPreferences()

                ' The current row index is saved here so the selection can be restored after the
                ' reload, near the end of this method.
                Dim newselect As Integer = GridEX_CustomTables.Row
                'make sure a new record is not being created
                If GridEX_CustomTables.Row <> -3 Then
                    ' UpdateData commits any pending cell edit to the data source before the grid
                    ' is detached and the table is cleared.
                    GridEX_CustomTables.UpdateData()
                    GridEX_CustomTables.Row = -3
                End If

                ' The grid is unbound before the first table's rows are cleared and its columns
                ' are rebuilt below.
                GridEX_CustomTables.DataSource = Nothing
                GridEX_CustomTables.SetDataBinding(Nothing, "")
                oDSsubItems.Tables(0).Rows.Clear()
                Dim mCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing

                mCustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ChildEntityManager.ManagedEntity.Name)
                ' Grid columns and dataset columns both come from the child manager's descriptors.
                ' RefreshEntityList writes its rows into this table, so the columns must exist
                ' first.
                CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEX_CustomTables, ChildEntityManager, False, False)

                CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(HostFramework, oDSsubItems.Tables(0), ChildEntityManager)

                ' GetEntityList exits early when there is no binding source or no current record.
                ' In that case, ChildEntityList keeps whatever value it already had.
                GetEntityList()

                If ChildEntityList IsNot Nothing Then
                    Dim UseSQL As Boolean = False
                    If UseSQL Then

                        Dim strFilter As String = String.Empty

                        strFilter = "ParentEntityID = '" & EntityBindingSource.Current.ID.ToString & "'"

                        Dim tmpcontact As Boolean = (EntityManager.ManagedEntity.ParentEntity And Act.Framework.CustomEntities.ParentEntityType.Contact) = Act.Framework.CustomEntities.ParentEntityType.Contact
                        Dim tmpcompany As Boolean = (EntityManager.ManagedEntity.ParentEntity And Act.Framework.CustomEntities.ParentEntityType.Company) = Act.Framework.CustomEntities.ParentEntityType.Company
                        Dim tmpGroup As Boolean = (EntityManager.ManagedEntity.ParentEntity And Act.Framework.CustomEntities.ParentEntityType.Group) = Act.Framework.CustomEntities.ParentEntityType.Group
                        Dim tmpOpportunity As Boolean = (EntityManager.ManagedEntity.ParentEntity And Act.Framework.CustomEntities.ParentEntityType.Opportunity) = Act.Framework.CustomEntities.ParentEntityType.Opportunity

                        'attach the sub dataset for each parent entity type i.e contact, company, group, opportunity
                        If tmpcontact Then oDSsubItems = Gallanex.Common.Data.SQL.GetEntityDataSetForContacts(HostFramework, GallanexEnumorators.EntityDataMode.Full_Select, ChildEntityManager, String.Empty, strFilter, False, String.Empty)
                        If tmpcompany Then oDSsubItems.Merge(Gallanex.Common.Data.SQL.GetEntityDataSetForCompanies(HostFramework, GallanexEnumorators.EntityDataMode.Full_Select, ChildEntityManager, String.Empty, strFilter, False, String.Empty))
                        If tmpGroup Then oDSsubItems.Merge(Gallanex.Common.Data.SQL.GetEntityDataSetForGroups(HostFramework, GallanexEnumorators.EntityDataMode.Full_Select, ChildEntityManager, String.Empty, strFilter, False, String.Empty))
                        If tmpOpportunity Then oDSsubItems.Merge(Gallanex.Common.Data.SQL.GetEntityDataSetForOpportunities(HostFramework, GallanexEnumorators.EntityDataMode.Full_Select, ChildEntityManager, String.Empty, strFilter, False, String.Empty))

                        'we must remove the duplicates because of existing data.. in case this table is adding new records
                        If True Then
                            Dim arlGuid As New ArrayList
                            Dim cntr As Integer = oDSsubItems.Tables(0).Rows.Count - 1
                            Do Until cntr = -1
                                Dim row As DataRow = oDSsubItems.Tables("EntityItems").Rows(cntr)
                                If arlGuid.IndexOf(row(RecordGUIDColumnKey)) = -1 Then
                                    arlGuid.Add(row(RecordGUIDColumnKey))
                                Else
                                    row.Delete()
                                End If
                                cntr -= 1
                            Loop
                            'accept the row deletions of duplicates
                            oDSsubItems.Tables("EntityItems").AcceptChanges()
                        End If
                        GridEX_CustomTables.SetDataBinding(oDSsubItems.Tables(0), "")

                    Else
                        'is not using a sql statement 
                        'THIS IS THE ONLY OPTION AT THIS TIME
                        Dim RTFHiddenBox As New RichTextBox
                        ' Rows are filled into oDSsubItems, and RefreshEntityList also binds the
                        ' grid at its end.
                        RefreshEntityList(GridEX_CustomTables, Nothing, ChildEntityManager, oDSsubItems, ChildEntityList, RTFHiddenBox)
                    End If
                End If
                ' The saved row is restored only if the grid now has at least that many rows. For
                ' example, a saved row 5 with 3 rows after the reload is not restored. Any error
                ' from setting Row is ignored.
                Try
                    If newselect <> -1 Then
                        If GridEX_CustomTables.RowCount >= newselect Then
                            GridEX_CustomTables.Row = newselect
                        End If
                        newselect = -1
                    End If
                Catch ex As Exception
                End Try

                ' RefreshMath runs only after the rows and the selection are in place.
                RefreshMath()
            Catch ex As Exception
                LogError.Write(ex, "AttachedToCustomTable:RefreshUI")
            End Try
        End Sub


        ''' <summary>
        ''' Queries the child items whose ParentEntityID equals the ID text of the current parent
        ''' record, sorted by the grid's current sort. Each call replaces ChildEntityList and
        ''' creates a new ChildEntityBindingSource over it. When it exits early, both keep their
        ''' previous values.
        ''' </summary>
        Public Sub GetEntityList()
            Try
                If EntityBindingSource Is Nothing Then
                    'this selected journal.. is not called
                    Exit Sub
                End If

                If EntityBindingSource.Current Is Nothing Then
                    'no record yet 
                    Exit Sub
                End If

                Dim mySortCriteria() As Act.[Shared].Collections.SortCriteria = CustomSubEntity.GetSortCriteriaFromGridEx(GridEX_CustomTables, ChildEntityManager)
                ' The array has exactly one element (upper bound 0), which holds the parent
                ' filter.
                Dim myFilterCriteria(0) As Act.Framework.[IFilterCriteria]

                myFilterCriteria(0) = CustomSubEntity.FilterCriteria(ChildEntityManager, "ParentEntityID", ComparisonFilterCriteria.Operation.EqualTo, EntityBindingSource.Current.ID.ToString)

                ChildEntityList = CustomSubEntity.GetEntityList(ChildEntityManager, mySortCriteria, myFilterCriteria)
                If ChildEntityList.Count = 0 Then
                End If

                ChildEntityBindingSource = New BindingSource
                ChildEntityBindingSource.DataSource = ChildEntityList
            Catch ex As Exception
                LogError.Write(ex, "AttachedToCustomTable:GetEntityList")
            End Try
        End Sub

        ''' <summary>
        ''' BackgroundWorker entry point that fills rows using the shared RTFTextBox. Setting
        ''' e.Cancel when cancellation is pending lets the worker's completion report it as
        ''' cancelled.
        ''' </summary>
        Public Sub RefreshList(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs)
            Try
                RefreshEntityList(GridEX_CustomTables, worker, ChildEntityManager, oDSsubItems, ChildEntityList, RTFTextBox)
                If worker IsNot Nothing AndAlso e IsNot Nothing AndAlso worker.CancellationPending Then e.Cancel = True
            Catch ex As Exception
                ' Only this exact message text, raised when a collection changes while it is being
                ' enumerated, is ignored without logging. Every other error is logged.
                If ex.Message = "Collection was modified; enumeration operation may not execute." Then
                    ' try again on refresh if user is editing something 
                Else
                    LogError.Write(ex, "RefreshList")
                End If
            End Try
        End Sub

        'populates the rows of the grid from the sub entity list
        'autosort is set after the rows are added
        Private Sub RefreshEntityList(ByVal GridEX As Janus.Windows.GridEX.GridEX, ByVal bgWorker As System.ComponentModel.BackgroundWorker, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ds As DataSet, ByVal SubItemList As CustomEntityList(Of CustomSubEntityGallanex), ByVal RTFBox As RichTextBox)
            Try
                ' A Nothing or empty list returns before any row is added and before
                ' SetGridExDataBinding runs. Because RefreshUI has already unbound the grid, the
                ' grid then stays unbound.
                If SubItemList Is Nothing Then Exit Sub
                If SubItemList Is Nothing Then Throw New Classes.ExceptionCustom.ACTObjectIsNull("PopulateDataRowsfromCustomEntityList:SubItemList is nothing - ContactList")
                If SubItemList.Count = 0 Then Exit Sub

                'copy field descriptors for fast appliance to field columns
                For Each FD As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                    SubItemList.FieldDescriptors.Add(FD)
                Next

                Dim ExportMode As Boolean = False
                Dim strFullName As String = ""
                Dim ShowErrorMessage As Boolean = True
                Dim UseProgressBar As Boolean = False
                Dim oFrmProgressBar = New frmProgressBarwithTitle
                Dim WorkerReportProgress As Boolean = False
                ' Progress appears only above 100 items, so 100 items show none and 101 show
                ' progress. Both callers pass ChildEntityList as SubItemList, so the two counts
                ' are the same.
                If ChildEntityList.Count > 100 Then WorkerReportProgress = True
                Dim percentComplete As Integer = 0
                Dim itemscomplete As Integer = 1
                ' With a worker, the title and item count go out through ReportProgress. Without
                ' one, a modeless progress form owned by HostApplication is shown.
                If WorkerReportProgress Then
                    If bgWorker IsNot Nothing Then
                        bgWorker.ReportProgress(0, New UserStateProgressBar(UserStateProgressBar.UserStateType.SetTitle, ChildEntityList.Count))
                    Else
                        'do progress TITLE INSIDE
                        oFrmProgressBar.Text = "Impact Suite"
                        oFrmProgressBar.Owner = HostApplication
                        oFrmProgressBar.lblTitle.text = "Populating: " & SubItemList.Count.ToString("n0") & " " & manager.ManagedEntity.DisplayName & "s "
                        oFrmProgressBar.ProgressBar1.Maximum = 100
                        oFrmProgressBar.ProgressBar1.Value = 0
                        oFrmProgressBar.Visible = True
                        oFrmProgressBar.Show()
                        oFrmProgressBar.Refresh()
                    End If
                End If
                Dim needProgressUpdate As Boolean = False
                For Each item As CustomSubEntityGallanex In SubItemList
                    If WorkerReportProgress Then
                        ' CInt rounds halves to even. With 200 items: item 1 gives 0.5, so
                        ' CInt(0.5)=0 and then +1 gives 1. Item 3 gives 1.5, so CInt=2 and then 3.
                        ' Item 7 gives 3.5, so CInt=4 and then 5. So an update fires about every
                        ' fourth item.
                        If ((itemscomplete / SubItemList.Count) * 100) > percentComplete Then
                            percentComplete = CInt((itemscomplete / SubItemList.Count) * 100)
                            percentComplete += 1
                            needProgressUpdate = True
                            If percentComplete > 98 Then
                            End If
                        End If
                        If needProgressUpdate Then
                            If bgWorker IsNot Nothing Then
                                bgWorker.ReportProgress(percentComplete, New UserStateProgressBar(UserStateProgressBar.UserStateType.ProgressBar, True))
                            Else
                                ' On the form path, the first update shows the bar at 1. Later
                                ' updates call PerformStep, which advances by the bar's Step
                                ' value, not to percentComplete.
                                If UseProgressBar = False Then
                                    UseProgressBar = True
                                    oFrmProgressBar.ProgressBar1.Value = 1
                                    oFrmProgressBar.ProgressBar1.Show()
                                    oFrmProgressBar.ProgressBar1.Refresh()
                                Else
                                    oFrmProgressBar.ProgressBar1.performstep()
                                End If
                            End If
                        End If
                        needProgressUpdate = False
                    End If

                    'fill a data row and add it to the table.. to bind once in gridEX
                    Dim oDataRow As DataRow = ds.Tables(0).NewRow
                    oDataRow("ID") = item.ID
                    oDataRow("RecordManagerID") = item.RecordManagerID
                    oDataRow("ACTSubEntityItem") = item

                    ' A populate failure is logged only for the first failing row. The row is
                    ' still added with whatever was filled before the error.
                    Try
                        CustomSubEntity.PopulateCustomSubEntityGallanexRowGridEx(HostFramework, oDataRow, item, ExportMode, GridEX, strFullName, False, True, SubItemList.FieldDescriptors, manager, RTFBox)
                    Catch ex As Exception
                        If ShowErrorMessage Then
                            LogError.Write(ex, "PopulateOpportunityRowGridEx")
                            ShowErrorMessage = False
                        End If
                    End Try
                    ' From a worker thread, the add is invoked synchronously on the grid's thread.
                    ' This keeps rows in item order and changes the table only on the thread that
                    ' owns the grid.
                    If GridEX_CustomTables.InvokeRequired Then GridEX_CustomTables.Invoke(New MethodInvoker(Sub() ds.Tables(0).Rows.Add(oDataRow))) Else ds.Tables(0).Rows.Add(oDataRow)
                    itemscomplete += 1
                    If bgWorker IsNot Nothing Then
                        ' Cancellation is checked after each row is added. The rows added so far
                        ' stay, and the method still closes the progress form and binds.
                        If bgWorker.CancellationPending Then Exit For
                    End If
                Next

                If oFrmProgressBar.Visible = True Then
                    oFrmProgressBar.Close()
                End If
                'WE NEED TO SORT ON DATABOUND
                If GridEX_CustomTables.InvokeRequired Then
                    GridEX_CustomTables.Invoke(New MethodInvoker(AddressOf SetAutomaticSort))
                Else
                    GridEX_CustomTables.AutomaticSort = True
                End If

                SetGridExDataBinding()
            Catch ex As Exception
                ' Errors go up to the caller. RefreshUI and RefreshList catch and log them.
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Target for Invoke when the sort flag must be set from a worker thread.
        ''' </summary>
        Private Sub SetAutomaticSort()
            GridEX_CustomTables.AutomaticSort = True
        End Sub

        'you now have the datasource you now have to setup some things
        Public Sub SetGridExDataBinding()
            ' Called from a worker, this re-invokes itself on the control's thread and blocks
            ' until done. On the control's thread it sets each column's bound mode and binds the
            ' table.
            Try

                If Me.GridEX_CustomTables.InvokeRequired Then
                    Dim d As New SetDataBindingCallback(AddressOf SetGridExDataBinding)
                    Me.Invoke(d)
                Else
                    GridEX_CustomTables.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
                    'auto columns 
                    For Each GridEXColumn As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        ' For a member with a dot, the text before the first dot is compared with
                        ' "CUST_" plus the entity name, without spaces and upper-cased. For
                        ' example, entity "Service Calls" gives "CUST_SERVICECALLS". Then
                        ' "Cust_ServiceCalls.Status" is bound and compared by value, while
                        ' "Contact.Name" is unbound and compared by text.
                        If GridEXColumn.DataMember.ToString.IndexOf(".") <> -1 Then
                            If GridEXColumn.DataMember.Substring(0, GridEXColumn.DataMember.ToString.ToUpper.IndexOf(".")).ToUpper = "CUST_" & ChildEntityManager.ManagedEntity.Name.Replace(" ", "").ToUpper Then
                                GridEXColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                                GridEXColumn.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Value
                            Else
                                GridEXColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Unbound
                                GridEXColumn.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                            End If
                        Else
                            ' For a member without a dot, the upper-cased DataMember is tested
                            ' against ACTCustomTable as stored. Columns that match keep their
                            ' current modes.
                            If Not GridEXColumn.DataMember.ToString.ToUpper.StartsWith(ACTCustomTable) Then
                                GridEXColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Unbound
                                GridEXColumn.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                            End If
                        End If
                    Next
                    ' The table is bound only when it has rows and the grid has no source yet. An
                    ' empty table leaves the grid as it is.
                    If oDSsubItems.Tables(0).Rows.Count <> 0 Then
                        If GridEX_CustomTables.DataSource Is Nothing Then
                            GridEX_CustomTables.SetDataBinding(oDSsubItems.Tables(0), "")
                        End If
                        GridEX_CustomTables.Refetch()
                        GridEX_CustomTables.Refresh()
                    End If
                    ' The grid's row is set to -3 on every pass, whether or not any rows were
                    ' bound.
                    GridEX_CustomTables.Row = -3
                    GridEX_CustomTables.Refresh()
                    GridEX_CustomTables.Refetch()
                End If

            Catch ex As Exception
                LogError.Write(ex, "SetGridExDataBinding")
            End Try
        End Sub

    End Class

End Namespace
