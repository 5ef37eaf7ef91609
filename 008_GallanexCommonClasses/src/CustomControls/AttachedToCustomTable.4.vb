' Loads sub-entity records into a dataset table shown in a Janus grid, binds the grid to that
' table, and writes the grid's column aggregates back into fields of the current parent entity.
' RefreshEntityList may run on a worker thread. It reports progress either through the supplied
' BackgroundWorker or through its own progress form, and it marshals each row add and the sort
' switch onto the grid's thread. It finishes by calling SetGridExDataBinding, which re-enters
' itself on the UI thread when needed and binds the first table of oDSsubItems. RefreshMath
' aggregates that same oDSsubItems table; when a total changes, it resets the bound current item
' and asks the parent form to recompute its math functions.
#Region " Imports "

Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Framework.MutableEntities
Imports actKeyRepeater_Net
Imports Gallanex.Common.ImportEngine

#End Region
Namespace CustomControls

    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable


#Region " Class Member Declarations "

#End Region

#Region " Methods & Functions "



        ''' <summary>
        ''' Builds one DataRow per item in SubItemList, filling it through
        ''' CustomSubEntity.PopulateCustomSubEntityGallanexRowGridEx, and appends it to the first
        ''' table of ds. Errors are rethrown to the caller, and a null or empty list returns without
        ''' touching the grid or its binding.
        ''' </summary>
        Private Sub RefreshEntityList(ByVal GridEX As GridEX, _
                                          ByVal bgWorker As System.ComponentModel.BackgroundWorker, _
                                         ByVal childManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ds As DataSet, _
                                         ByVal SubItemList As CustomEntityList(Of CustomSubEntityGallanex), ByVal RTFBox As RichTextBox)

            Try
                ' A null or empty list ends the call early, so no progress form is created and
                ' SetGridExDataBinding is not reached.
                If SubItemList Is Nothing Then Exit Sub
                If SubItemList Is Nothing Then Throw New ACTObjectIsNull("PopulateDataRowsfromCustomEntityList:SubItemList is nothing - ContactList")
                If SubItemList.Count = 0 Then Exit Sub

                Dim cntCounter As Integer
                Dim curProgressBar As Integer
                Dim _ShowedProgress As Boolean
                Dim DoecontinuieProgress As Boolean


                ' The row-population call below receives SubItemList.FieldDescriptors, so the
                ' manager's descriptors are appended to it before any row is built.
                For Each cfd As CustomEntityFieldDescriptor In childManager.GetCustomEntityFieldDescriptors
                    SubItemList.FieldDescriptors.Add(cfd)
                Next
                Dim EditChildForm As Boolean = False
                Dim SearchText As String = ""
                Dim FirstError As Boolean = True
                DoecontinuieProgress = False

                ' The progress form is always constructed, but it is only shown when there are
                ' many items and no worker was passed in.
                Dim ProgressBar = New frmProgressBarwithTitle
                Dim UseBackGroundWorker As Boolean = False
                ' Progress is tracked only when ChildEntityList has more than 100 entries; smaller
                ' loads run without any progress reporting.
                If ChildEntityList.Count > 100 Then UseBackGroundWorker = True
                curProgressBar = 0
                cntCounter = 1
                If UseBackGroundWorker Then
                    ' With a worker, the maximum goes to the worker's progress handler as a
                    ' UserStateProgressBar message. Without a worker, the local form is shown with
                    ' a 0–100 scale owned by the host window.
                    If Not bgWorker Is Nothing Then
                        bgWorker.ReportProgress(0, New UserStateProgressBar(UserStateProgressBar.UserStateType.SetMaximum, ChildEntityList.Count))
                    Else
                        ProgressBar.Text = "Impact Suite"
                        ProgressBar.Owner = CType(HostApplication, Form)
                        ProgressBar.lblTitle.text = "Populating: " & SubItemList.Count.ToString("n0") & " " & childManager.ManagedEntity.DisplayName & "s "
                        ProgressBar.ProgressBar1.Maximum = 100
                        ProgressBar.ProgressBar1.Value = 0
                        ProgressBar.Visible = True
                        ProgressBar.Show()
                        ProgressBar.Refresh()
                    End If
                End If

                _ShowedProgress = False


                For Each SubItem As CustomSubEntityGallanex In SubItemList

                    If UseBackGroundWorker Then
                        ' Percent done is cntCounter / Count * 100, rounded into an Integer and
                        ' then bumped by one; a report is sent only when that percent passes the
                        ' last one. For example, with 250 items, item 1 gives 0.4, which stores 0
                        ' and then 1; item 2 gives 0.8 and sends no report; item 3 gives 1.2,
                        ' which stores 1 and then 2.
                        If cntCounter / SubItemList.Count * 100 > curProgressBar Then
                            curProgressBar = cntCounter / SubItemList.Count * 100
                            curProgressBar = curProgressBar + 1
                            _ShowedProgress = True
                            If curProgressBar > 98 Then
                                cntCounter = cntCounter
                            End If
                        End If
                        If _ShowedProgress Then
                            If Not bgWorker Is Nothing Then
                                bgWorker.ReportProgress(curProgressBar, New UserStateProgressBar(UserStateProgressBar.UserStateType.PerformStep, True))
                            Else
                                ' The first report on the local form sets the bar to 1 and shows
                                ' it. Later reports call PerformStep, so the bar advances by its
                                ' step size rather than jumping to curProgressBar.
                                If Not DoecontinuieProgress Then
                                    DoecontinuieProgress = True
                                    ProgressBar.ProgressBar1.Value = 1
                                    ProgressBar.ProgressBar1.Show()
                                    ProgressBar.ProgressBar1.Refresh()
                                Else
                                    ProgressBar.ProgressBar1.performstep()
                                End If
                            End If
                            _ShowedProgress = False
                        End If
                    End If

                    ' ds.Tables(0) must already contain the ID, RecordManagerID and
                    ' ACTSubEntityItem columns. The entity object itself is kept in its row so the
                    ' row can be mapped back to its record.
                    Dim row As DataRow = ds.Tables(0).NewRow
                    row.Item("ID") = SubItem.ID
                    row.Item("RecordManagerID") = SubItem.RecordManagerID
                    row.Item("ACTSubEntityItem") = SubItem
                    ' A failure while filling one row is logged only for the first failing row.
                    ' That row is still added with whatever values were set before the error.
                    Try
                        CustomSubEntity.PopulateCustomSubEntityGallanexRowGridEx(Me.HostFramework, row, SubItem, EditChildForm, GridEX, SearchText, False, True, SubItemList.FieldDescriptors, childManager, RTFBox)
                    Catch Exception As Exception
                        If FirstError Then
                            LogError.Write(Exception, "PopulateOpportunityRowGridEx")
                            FirstError = False
                        End If
                    End Try

                    ' Rows are added on the grid's thread because the table may be bound to the
                    ' grid. When called from a worker, each add is a synchronous Invoke.
                    If Me.GridEX_CustomTables.InvokeRequired Then Me.GridEX_CustomTables.Invoke(New MethodInvoker(Sub() ds.Tables(0).Rows.Add(row))) Else ds.Tables(0).Rows.Add(row)
                    cntCounter = cntCounter + 1
                    ' Cancellation is checked after the current row is added, so a cancelled run
                    ' keeps every row added so far.
                    If Not bgWorker Is Nothing Then
                        If bgWorker.CancellationPending Then
                            Exit For
                        End If
                    End If
                Next
                If ProgressBar.Visible = True Then
                    ProgressBar.Close()
                End If

                ' Sorting is re-enabled on the grid's thread once all rows are in, and then the
                ' binding is refreshed.
                If Me.GridEX_CustomTables.InvokeRequired Then
                    Me.GridEX_CustomTables.Invoke(New MethodInvoker(Sub() Me.GridEX_CustomTables.AutomaticSort = True))
                Else
                    Me.GridEX_CustomTables.AutomaticSort = True
                End If
                SetGridExDataBinding()

            Catch Exception As Exception
                Throw (Exception)
            End Try

        End Sub

        ''' <summary>
        ''' Binds GridEX_CustomTables to the first table of oDSsubItems and refetches it. Exceptions
        ''' are logged, not thrown.
        ''' </summary>
        Public Sub SetGridExDataBinding()
            Try
                ' When called off the UI thread, the method invokes itself on the control's thread
                ' through SetDataBindingCallback and does nothing else on the calling thread.
                If Me.GridEX_CustomTables.InvokeRequired Then
                    Dim d As New SetDataBindingCallback(AddressOf Me.SetGridExDataBinding)
                    Me.Invoke(d)
                Else
                    ' Every column is switched to bound mode. Char and String columns compare by
                    ' their text.
                    Me.GridEX_CustomTables.BoundMode = BoundMode.Bound
                    For Each Column As Janus.Windows.GridEX.GridEXColumn In Me.GridEX_CustomTables.RootTable.Columns
                        Column.BoundMode = ColumnBoundMode.Bound
                        If Column.DataTypeCode = TypeCode.Char Or Column.DataTypeCode = TypeCode.String Then
                            Column.CompareTarget = ColumnCompareTarget.Text
                        End If
                    Next
                    ' The data source is attached only once, on the first call that finds rows.
                    ' Later calls, and calls with an empty table, only refetch and refresh.
                    If oDSsubItems.Tables(0).Rows.Count <> 0 Then
                        If GridEX_CustomTables.DataSource Is Nothing Then
                            Me.GridEX_CustomTables.SetDataBinding(oDSsubItems.Tables(0), "")
                        End If
                        GridEX_CustomTables.Refetch()
                        GridEX_CustomTables.Refresh()
                    End If
                    Me.GridEX_CustomTables.Row = -3
                    Me.GridEX_CustomTables.Refresh()
                    Me.GridEX_CustomTables.Refetch()
                End If

            Catch ex As Exception
                LogError.Write(ex, "SetGridExDataBinding")
            End Try
        End Sub

        ''' <summary>
        ''' For each grid column whose header tooltip names a field in square brackets, computes the
        ''' column's aggregate over oDSsubItems and stores it in that field of
        ''' EntityBindingSource.Current. NeedToSave records whether any stored value changed.
        ''' </summary>
        Private Sub RefreshMath()
            Dim NeedToSave As Boolean = False

            Try
                ' Without both managers and a current entity there is nothing to write to, so the
                ' method returns silently.
                If ChildEntityManager Is Nothing Then Exit Sub
                If EntityManager Is Nothing Then Exit Sub
                If Me.EntityBindingSource.Current Is Nothing Then Exit Sub

                For Each column As GridEXColumn In Me.GridEX_CustomTables.RootTable.Columns
                    If Not column.HeaderToolTip Is Nothing AndAlso column.HeaderToolTip <> String.Empty Then
                        Dim DataField As String = String.Empty
                        Try
                            ' Takes the text between the first "[" and the first "]"; "Total
                            ' [Amount]" yields "Amount". A tooltip with no brackets makes
                            ' Substring throw, and DataField stays empty.
                            DataField = column.HeaderToolTip.Substring(column.HeaderToolTip.IndexOf("[") + 1, column.HeaderToolTip.IndexOf("]") - (column.HeaderToolTip.IndexOf("[") + 1))
                        Catch ex As Exception

                        End Try
                        Dim Condetion = New GridEXFilterCondition
                        Dim _SubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                        Dim _CurrentEntityName As String = String.Empty

                        ' The entity name comes from the parent form, typed when it is
                        ' frmSubEntityItemEditGallanex and otherwise through a late-bound
                        ' EntityName call.
                        If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                            _CurrentEntityName = CType(Me.ParentForm, frmSubEntityItemEditGallanex).EntityName
                        Else
                            _CurrentEntityName = CType(Me.ParentForm, Object).EntityName
                        End If
                        ' The bracketed text is looked up as a field alias on the entity's
                        ' manager; columns whose alias matches no descriptor are skipped.
                        If _CurrentEntityName <> String.Empty Then
                            _SubEntityManager = CustomSubEntity.GetEntityManager(HostFramework, _CurrentEntityName)
                            Dim FieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(DataField, _SubEntityManager)
                            If Not FieldDescriptor Is Nothing Then
                                Dim _result As Decimal = 0
                                ' Each aggregate is evaluated with DataTable.Compute over the
                                ' column's DataMember. A DBNull result, such as AVG on an empty
                                ' table, is stored as 0.
                                Select Case column.AggregateFunction
                                    Case AggregateFunction.Average
                                        If oDSsubItems.Tables(0).Compute("AVG([" & column.DataMember & "])", "") Is DBNull.Value Then
                                            _result = 0
                                        Else
                                            _result = CDec(oDSsubItems.Tables(0).Compute("AVG([" & column.DataMember & "])", ""))
                                        End If
                                    ' Count and ValueCount both use COUNT, which counts only
                                    ' non-null values in the column.
                                    Case AggregateFunction.Count

                                        If oDSsubItems.Tables(0).Compute("COUNT([" & column.DataMember & "])", "") Is DBNull.Value Then
                                            _result = 0
                                        Else
                                            _result = CDec(oDSsubItems.Tables(0).Compute("COUNT([" & column.DataMember & "])", ""))
                                        End If
                                    Case AggregateFunction.Max
                                        If oDSsubItems.Tables(0).Compute("MAX([" & column.DataMember & "])", "") Is DBNull.Value Then
                                            _result = 0
                                        Else
                                            _result = CDec(oDSsubItems.Tables(0).Compute("MAX([" & column.DataMember & "])", ""))
                                        End If

                                    Case AggregateFunction.Min
                                        If oDSsubItems.Tables(0).Compute("MIN([" & column.DataMember & "])", "") Is DBNull.Value Then
                                            _result = 0
                                        Else
                                            _result = CDec(oDSsubItems.Tables(0).Compute("MIN([" & column.DataMember & "])", ""))
                                        End If

                                    ' A column with no aggregate function still writes 0 into its
                                    ' linked field.
                                    Case AggregateFunction.None
                                        _result = 0
                                    Case AggregateFunction.StdDeviation

                                        If oDSsubItems.Tables(0).Compute("StDev([" & column.DataMember & "])", "") Is DBNull.Value Then
                                            _result = 0
                                        Else
                                            _result = CDec(oDSsubItems.Tables(0).Compute("StDev([" & column.DataMember & "])", ""))
                                        End If

                                    Case AggregateFunction.Sum

                                        If oDSsubItems.Tables(0).Compute("Sum([" & column.DataMember & "])", "") Is DBNull.Value Then
                                            _result = 0
                                        Else
                                            _result = CDec(oDSsubItems.Tables(0).Compute("Sum([" & column.DataMember & "])", ""))
                                        End If

                                    Case AggregateFunction.ValueCount
                                        If oDSsubItems.Tables(0).Compute("COUNT([" & column.DataMember & "])", "") Is DBNull.Value Then
                                            _result = 0
                                        Else
                                            _result = CDec(oDSsubItems.Tables(0).Compute("COUNT([" & column.DataMember & "])", ""))
                                        End If


                                End Select
                                ' The field's current value is compared with the new total, and
                                ' the field is only written when they differ. Currency and Decimal
                                ' fields take the Decimal directly.
                                Select Case FieldDescriptor.ACTFieldType
                                    Case FieldDataType.Currency
                                        If FieldDescriptor.GetValue(Me.EntityBindingSource.Current) <> _result Then
                                            FieldDescriptor.SetValue(Me.EntityBindingSource.Current, _result)
                                            NeedToSave = True
                                        End If
                                    Case FieldDataType.Decimal

                                        If FieldDescriptor.GetValue(Me.EntityBindingSource.Current) <> _result Then
                                            FieldDescriptor.SetValue(Me.EntityBindingSource.Current, _result)
                                            NeedToSave = True
                                        End If

                                    ' Integer fields get Convert.ToInt32 of the total, which
                                    ' rounds half to even: 2.5 becomes 2 and 3.5 becomes 4.
                                    Case FieldDataType.Integer
                                        If FieldDescriptor.GetValue(Me.EntityBindingSource.Current) <> Convert.ToInt32(_result) Then
                                            FieldDescriptor.SetValue(Me.EntityBindingSource.Current, Convert.ToInt32(_result))
                                            NeedToSave = True
                                        End If

                                    ' Other field types get the total as text formatted with the
                                    ' column's FormatString. If formatting throws, the plain
                                    ' ToString text is used instead.
                                    Case Else
                                        Try
                                            If FieldDescriptor.GetValue(Me.EntityBindingSource.Current) <> _result.ToString(column.FormatString) Then
                                                FieldDescriptor.SetValue(Me.EntityBindingSource.Current, _result.ToString(column.FormatString))
                                                NeedToSave = True
                                            End If
                                        Catch ex As Exception
                                            If FieldDescriptor.GetValue(Me.EntityBindingSource.Current) <> _result.ToString() Then
                                                FieldDescriptor.SetValue(Me.EntityBindingSource.Current, _result.ToString())
                                                NeedToSave = True
                                            End If
                                        End Try
                                End Select

                            End If
                        End If
                    End If

                Next
                ' When any field changed, the binding source is told to re-read the current item.
                ' EntityChanged is unhooked first so that the reset does not trigger it.
                If NeedToSave Then
                    RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    Me.EntityBindingSource.ResetCurrentItem()
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    ' Each handler is removed before being added, which leaves exactly one
                    ' subscription for EntityChanged and for the form's open and close events.
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf Me.frmSubEntityItemEditGallanexClose
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf Me.frmSubEntityItemEditGallanexOpen
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf Me.frmSubEntityItemEditGallanexClose
                    AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf Me.frmSubEntityItemEditGallanexOpen

                    ' The parent form then recomputes its own math functions: FieldChanged mode
                    ' for frmSubEntityItemEditGallanex, or a late-bound parameterless call for any
                    ' other form.
                    If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                        CType(Me.ParentForm, frmSubEntityItemEditGallanex).CalculateMathFunctions(frmSubEntityItemEditGallanex.MathMode.FieldChanged)
                    Else
                        CType(Me.ParentForm, Object).CalculateMathFunctions()
                    End If
                End If


            Catch ex As Exception
                LogError.Write(ex, "RefreshMath")
            End Try
        End Sub


#End Region

    End Class


End Namespace
