' Rebinds the shared entity grid after data is reloaded or sorted, keeping the user's first
' visible row, current row and multi-row selection. It also turns failed data queries into
' specific recovery dialogs, and refreshes the option panels and the list when the host
' application changes state. RefreshDataBindings reads shared state (oDSEntitySubItems,
' HostTableName, VirtualMode, VirtualEntityList and entity preferences). It detaches the
' SelectionChanged handler while it swaps the grid's DataSource. LogErrorRefreshData sorts an
' exception by its message text and sends it to a culture form, an external repair tool, an error
' and diagnostics dialog, or the error log. ACTMenuRefresh reloads the list only while the control
' is shown and the matching host view is current, and it removes the host handlers around that
' reload.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework
Imports Act.UI.Settings
Imports Act.UI
Imports Act.UI.Core
Imports Janus.Data
Imports Janus.Windows.UI
Imports Janus.Windows.GridEX
Imports System.IO
Imports System.Reflection
Imports Gallanex.Common.DocEngine

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Declarations "

    'Preferences and Settings


#End Region

#Region " Repeated Code "

#Region " RefreshGridExRowtDataTable "

#Region " Refresh DataBindings "

    ''' <summary>
    ''' Rebinds usrGridExGeneric to either the entity DataTable or the virtual list. Before
    ''' rebinding it captures position and selection, because replacing the DataSource resets both,
    ''' and it puts them back afterwards.
    ''' </summary>
    Private Sub RefreshDataBindings(ByVal CheckVisibleColumns As Boolean)
        Try


            ' With no dataset loaded there is nothing to bind, so the grid keeps whatever it
            ' currently shows.
            If oDSEntitySubItems Is Nothing Then
                Exit Sub
            End If

            'Stay on the current row
            'BUG:5075 - Service Tab: sorting clears all items out of the list view
            Dim iCurrentRow As Integer

            'Stay on the current row
            iCurrentRow = usrGridExGeneric.GridEX.Row
            'BUG:5075 - Service Tab: sorting clears all items out of the list view
            Dim iFirstRow As Integer = usrGridExGeneric.GridEX.FirstRow

            ' Holds the positions of the selected rows taken before rebinding. They are replayed
            ' at the end only when more than one row was selected.
            Dim index As New ArrayList

            ' Reading the selection can fail while the grid is in transition. A failure here only
            ' means no selection is restored.
            Try
                For Each oSelectItem As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                    index.Add(oSelectItem.Position)
                Next
            Catch exDS As Exception
            End Try

            Try

                ' A grid with no columns gets a layout loaded first, so the visible-column check
                ' below has columns to inspect.
                If usrGridExGeneric.GridEX.RootTable.Columns.Count = 0 Then
                    'We might not have a layout file set up
                    LayoutLoadGridEx()
                End If

                ' If columns exist but none is visible, default columns are added so the list is
                ' not blank. An empty column collection skips this step.
                Dim bFoundVisible As Boolean = False
                For Each oColumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If oColumn.Visible Then
                        bFoundVisible = True
                        Exit For
                    End If
                Next
                If Not bFoundVisible And Not usrGridExGeneric.GridEX.RootTable.Columns.Count = 0 Then
                    LayoutAddColumnsDefault()
                End If

            Catch exS As Exception
                'Ignore - this full is appearing on the screen

            End Try

            ' For the Contact host, virtual mode marks every column UnboundFetch (values fetched
            ' per row) and non-virtual mode marks them Bound. In both cases the grid is still
            ' bound to the EntityItems table below.
            If HostTableName = ACTData.ACTTableName.Contact Then

                If VirtualMode Then
                    usrGridExGeneric.SetEntityDisplayName(True)
                    For Each oColumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        oColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.UnboundFetch
                    Next

                Else
                    usrGridExGeneric.SetEntityDisplayName(False)
                    For Each oColumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        oColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                    Next
                End If

                ' A dataset with no tables leaves the grid cleared rather than bound to a missing
                ' EntityItems table.
                If oDSEntitySubItems.Tables.Count <> 0 Then

                    ' SelectionChanged is detached so that clearing and resetting the DataSource
                    ' does not raise it with an intermediate, empty selection. It is reattached
                    ' right after the new source is set.
                    RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged

                    ' Setting Nothing first makes reassigning the same table instance count as a
                    ' new binding.
                    usrGridExGeneric.GridEX.DataSource = Nothing
                    usrGridExGeneric.GridEX.DataSource = oDSEntitySubItems.Tables("EntityItems")

                    AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
                Else
                    usrGridExGeneric.GridEX.DataSource = Nothing
                End If

            Else

                ' Other hosts in virtual mode bind to VirtualEntityList. The Divisions child tree
                ' is only built on the DataSet path below, so for groups it is torn down here.
                If VirtualMode Then
                    usrGridExGeneric.SetEntityDisplayName(True)
                    If HostTableName = ACTData.ACTTableName.Group Then
                        usrGridExGeneric.GridEX.Hierarchical = False
                        usrGridExGeneric.GridEX.HierarchicalExpandBoxStyle = ExpandBoxStyle.None
                        usrGridExGeneric.GridEX.RootTable.ChildTables.Clear()
                    End If
                    usrGridExGeneric.GridEX.SetDataBinding(VirtualEntityList, "")
                    'Lets get on with the Show.
                Else
                    usrGridExGeneric.SetEntityDisplayName(False)
                    For Each oColumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        oColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                    Next
                    If oDSEntitySubItems.Tables.Count <> 0 Then
                        RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged


                        If HostTableName = ACTData.ACTTableName.Group Then
                            ' The preference key is built as
                            ' "<EntityViewMode>.<EntityTabMode>.Show.ChildTree", and only the
                            ' exact string "TRUE" turns the tree on.
                            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.ChildTree") = "TRUE" Then


                                'Add a child table.

                                Dim oLookupListCopy As New DataTable("EntityItemsCopy")
                                ' A full copy of EntityItems supplies the child rows, while the
                                ' original is filtered to rows with no parent company. For
                                ' example, company A (COMPANYID 1) shows at top level, and company
                                ' B (PARENTCOMPANYID 1) is filtered out of the top level and
                                ' appears under A through the copy.
                                oLookupListCopy = oDSEntitySubItems.Tables("EntityItems").Copy()
                                oLookupListCopy.TableName = "EntityItemsCopy"
                                oDSEntitySubItems.Tables.Add(oLookupListCopy)
                                'Filter the original one.

                                oDSEntitySubItems.Tables("EntityItems").DefaultView.RowFilter = "[COMPANY PARENTCOMPANYID] is null"

                                ' Any earlier child table is removed before the Divisions table is
                                ' added, so the root holds exactly this one child table at index
                                ' 0.
                                usrGridExGeneric.GridEX.RootTable.ChildTables.Clear()
                                Dim oSummaryTable As New Janus.Windows.GridEX.GridEXTable
                                oSummaryTable.Caption = "Divisions ->"
                                oSummaryTable.Key = "Divisions"
                                usrGridExGeneric.GridEX.RootTable.ChildTables.Add(oSummaryTable)
                                oSummaryTable.DataMember = "EntityItemsCopy"

                                usrGridExGeneric.GridEX.Hierarchical = True
                                usrGridExGeneric.GridEX.HierarchicalExpandBoxStyle = ExpandBoxStyle.Plus
                                usrGridExGeneric.GridEX.RootTable.ChildTables(0).Columns.Clear()

                                ' Child columns mirror the visible root columns in display order
                                ' (GetColumnInPosition), so child cells line up under the parent
                                ' headers. Hidden root columns are not copied.
                                For j As Integer = 0 To usrGridExGeneric.GridEX.RootTable.Columns.Count - 1

                                    Dim oColumn As GridEXColumn = usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(j)
                                    If oColumn.Visible = True Then
                                        Dim oColumnCol As New GridEXColumn(oColumn.Key)
                                        oColumnCol.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.UnboundFetch
                                        oColumnCol.Caption = oColumn.Caption
                                        oColumnCol.DataTypeCode = oColumn.DataTypeCode
                                        oColumnCol.DataMember = oColumn.DataMember
                                        oColumnCol.BoundMode = oColumn.BoundMode
                                        oColumnCol.Visible = True


                                        usrGridExGeneric.GridEX.RootTable.ChildTables(0).Columns.Add(oColumnCol)
                                    End If
                                Next

                                Dim oRelation As DataRelation = Nothing
                                ' Links each parent's COMPANY COMPANYID to the copy's COMPANY
                                ' PARENTCOMPANYID. The False argument creates no constraints, so
                                ' child rows whose parent ID matches no row do not raise errors.
                                oRelation = New DataRelation("ParenttoChild", oDSEntitySubItems.Tables("EntityItems").Columns("COMPANY COMPANYID"), oDSEntitySubItems.Tables("EntityItemsCopy").Columns("COMPANY PARENTCOMPANYID"), False)
                                oDSEntitySubItems.Relations.Add(oRelation)
                                ' Pointing the child table at the relation name makes the grid
                                ' show, under each parent row, only that parent's related rows
                                ' rather than the whole copy.
                                usrGridExGeneric.GridEX.RootTable.ChildTables(0).DataMember = "ParenttoChild"
                                usrGridExGeneric.GridEX.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.Default

                            Else
                                ' With the tree preference off, the grid is made flat and stale
                                ' child tables are removed.
                                usrGridExGeneric.GridEX.Hierarchical = False
                                usrGridExGeneric.GridEX.HierarchicalExpandBoxStyle = ExpandBoxStyle.None
                                usrGridExGeneric.GridEX.RootTable.ChildTables.Clear()
                            End If
                        End If


                        usrGridExGeneric.GridEX.DataSource = Nothing
                        usrGridExGeneric.GridEX.DataSource = oDSEntitySubItems.Tables("EntityItems")

                        AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
                    Else
                        usrGridExGeneric.GridEX.DataSource = Nothing
                    End If
                End If
            End If

            ' The earlier row is restored only if it still exists. For example, row 7 with 12 rows
            ' now loaded is restored along with the old first visible row. If the list shrank to 5
            ' rows, or no row was current (-1), the grid moves to row 0 and scrolls it into view.
            If usrGridExGeneric.GridEX.RowCount > iCurrentRow And iCurrentRow > -1 And usrGridExGeneric.GridEX.RowCount > 0 Then
                'BUG:5075 - Service Tab: sorting clears all items out of the list view
                usrGridExGeneric.GridEX.FirstRow = iFirstRow
                usrGridExGeneric.GridEX.Row = iCurrentRow
            ElseIf usrGridExGeneric.GridEX.RowCount <> 0 Then
                usrGridExGeneric.GridEX.FirstRow = 0
                usrGridExGeneric.GridEX.Row = 0
                usrGridExGeneric.GridEX.EnsureVisible(0)
            End If

            Try
                ' Only multi-row selections are replayed, since a single selection is already
                ' carried by the restored current row.
                If index.Count > 1 Then
                    For Each IND As Integer In index
                        usrGridExGeneric.GridEX.SelectedItems.Add(IND)
                    Next
                End If
            Catch exDS As Exception
            End Try
        Catch ex As Exception
            ' Removing and then adding the handler leaves exactly one subscription whether the
            ' failure happened before or after the earlier detach. RemoveHandler on a handler that
            ' is not attached does nothing.
            LogError.Write(ex, "RefreshSubEntityDataBindings")
            RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
            AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
        End Try
    End Sub

#End Region

#End Region

#End Region

#Region " Log Error Refresh Data "

    ''' <summary>
    ''' Chooses a response to a failed data query from the exception message. The four clauses are
    ''' passed so the failing statement can be rebuilt, joined with single spaces.
    ''' </summary>
    Private Sub LogErrorRefreshData(ByVal ex As Exception, ByVal EntityDataMode As EntityDataMode, ByVal SelectString As String, ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String)
        Try
            ' A message mentioning both varchar and datetime is treated as a date-format mismatch.
            ' Answering Yes opens the culture form with the full failing statement.
            If ex.Message.Contains("varchar") And ex.Message.Contains("datetime") Then

                Dim sError As String = String.Empty

                sError = "Error: the ACT! SQL server did not understand your current date format."
                sError &= vbCr & vbCr & "Message: " & vbCr & ex.Message
                sError &= vbCr & vbCr & "Do you want to set it a a generic date time format?"
                Dim intReply As DialogResult = MessageBox.Show(sError, ex.Source, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If intReply = DialogResult.Yes Then
                    RunSQLCulture(SelectString & " " & FromString & " " & WhereString & " " & OrderString)
                End If

            Else
                ' Offers the repair tool only when the message reports an undefined column, the
                ' tool exists under the Plugins DBFixes folder, and the host executable has one
                ' specific major and minor file version.
                If ex.Message.Contains("Undefined column name") And IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe") And System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.ExecutablePath).FileMajorPart = 16 And System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.ExecutablePath).FileMinorPart = 0 And IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe") Then
                    Dim sError As String = String.Empty

                    sError = "Error: the ACT! SQL server schema is out of date."
                    sError &= vbCr & vbCr & "Message: " & vbCr & ex.Message
                    sError &= vbCr & vbCr & "Do you want to run the DB Fixer from Swiftpage?"
                    Dim intReply As DialogResult = MessageBox.Show(sError, ex.Source, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If intReply = DialogResult.Yes Then
                        MessageBox.Show("Remember to select your database from the drop down menu on the next screen.", ex.Source, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Dim oProcess As Diagnostics.Process = Nothing
                        Dim oProcessInfo As New Diagnostics.ProcessStartInfo()
                        oProcessInfo.FileName = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe"
                        oProcessInfo.WindowStyle = ProcessWindowStyle.Normal
                        ' The tool is started through the shell and not waited on, so the restart
                        ' question appears while it may still be running.
                        oProcessInfo.UseShellExecute = True
                        oProcess = System.Diagnostics.Process.Start(oProcessInfo)

                        intReply = MessageBox.Show("Act! needs to be restarted after running the DB Fixer." & vbCr & vbCr & "Restart now?", ex.Source, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        ' On Yes, the restart helper is launched if present, and the host exit
                        ' command is issued even when the helper is missing.
                        If intReply = DialogResult.Yes Then
                            Dim AppPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v5.exe"
                            If File.Exists(AppPath) Then
                                System.Diagnostics.Process.Start(AppPath)
                            End If
                            HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")
                        End If
                    End If


                Else
                    ' The detailed error dialog appears only when a LogErrors.txt file exists in
                    ' the product folder under My Documents. Otherwise the exception is just
                    ' written to the log.
                    Dim FileName As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\LogErrors.txt"
                    If IO.File.Exists(FileName) Then
                        Dim strSQL As String = String.Empty
                        ' The inner exception's message is shown in place of the rebuilt statement
                        ' when one exists.
                        If ex.InnerException IsNot Nothing Then
                            strSQL = ex.InnerException.Message
                        Else
                            strSQL = SelectString & " " & FromString & " " & WhereString & " " & OrderString
                        End If
                        Dim frm As New frmErrorACTOLEDB(ex, strSQL, HostFramework.CurrentDatabase)
                        Dim intResult As DialogResult = frm.ShowDialog
                        ' OK does nothing further. Yes sends an HTML email through the Outlook
                        ' helper containing the message, the statement, the host product and
                        ' version, the schema version and the calling assembly's file version.
                        ' Retry opens the diagnostics form.
                        If intResult = DialogResult.OK Then
                        ElseIf intResult = DialogResult.Yes Then
                            Dim subject As String = "Error in ACT! ACTOLEDB2.1"
                            Dim body As String = "Dear Support Team; <br/> I am getting an error when accessing my data via the ACT! OleDB Provider for Reporting 2.0.  The error I am receiving is: <br/><br/> " & ex.Message & " <br/><br/> On this select statement: <br/><br/> " & strSQL & " <br/><br/> My ACT! version is: <br/> " & Me.HostApplication.ProductName & " " & Me.HostApplication.ProductVersion & " <br/> Database Schema: " & HostFramework.ActDatabase.SchemaVersion & " <br/> Impact: " & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetCallingAssembly.Location).FileVersion.ToString & " <br/><br/> Thanks for your quick response."
                            Gallanex.Common.DocEngine.Email.SendEmailviaOutLook("Support@act.com", body, subject, False, False, False, Nothing, True)
                        ElseIf intResult = DialogResult.Retry Then
                            RunSQLDiagnostics()
                        End If
                        ' After the dialog, the virtual mode preference is switched off unless the
                        ' display-errors file exists, so later loads take the non-virtual binding
                        ' path.
                        If Not (IO.File.Exists(LogError.DisplayErrorsFileName)) Then
                            VirtualModePreferenceSwitch = GallanexEnumorators.VirtualMode.No
                        End If
                    Else
                        LogError.Write(ex, "LogErrorRefreshData")
                    End If
                End If
            End If

        Catch exError As Exception
            ' If handling the error fails, both the original exception and the handling failure
            ' are logged.
            LogError.Write(ex, "LogErrorRefreshData:ex")
            LogError.Write(exError, "LogErrorRefreshData:exLogError")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the current statement from the SQLCurrent* fields rather than from the clauses
    ''' passed to LogErrorRefreshData, then shows the diagnostics form modally with this control as
    ''' owner.
    ''' </summary>
    Private Sub RunSQLDiagnostics()
        Dim SelectString As String = String.Empty
        SelectString = SQLCurrentSelect & " " & SQLCurrentFrom & " " & SQLCurrentWhere & " " & SQLCurrentOrder


        Dim oFrm As New frmSQLOLEDBDiag(HostFramework, Preferences, SelectString)
        oFrm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Shows the culture form modally for the given statement, with this control as owner.
    ''' </summary>
    Private Sub RunSQLCulture(ByVal strSQL As String)
        Dim oFrm As New frmAboutImpactCulture(HostApplication, HostFramework, Preferences, strSQL)
        oFrm.ShowDialog(Me)
    End Sub


#Region " Options UI "

    ''' <summary>
    ''' Public entry point that rebinds the option panels first and reloads the list afterwards only
    ''' when asked to.
    ''' </summary>
    Public Sub RefreshOptionsUI(ByVal RefreshList As Boolean)
        RefreshOptionsUI()
        If RefreshList Then
            Me.RefreshList()
        End If
    End Sub

    Private Sub RefreshOptionsUI()

        Try

            ' The four panels are enabled only while logged on. When logged off they take system
            ' control and gray-text colors, so they look disabled.
            GridEX_DateRange.Enabled = HostFramework.IsLoggedOn
            GridEX_AvailUsers.Enabled = HostFramework.IsLoggedOn
            GridEX_Custom1.Enabled = HostFramework.IsLoggedOn
            GridEX_ColorRules.Enabled = HostFramework.IsLoggedOn

            Dim BackColor As Color = IIf(HostFramework.IsLoggedOn = True, Color.White, SystemColors.Control)
            Dim ForeColor As Color = IIf(HostFramework.IsLoggedOn = True, Color.FromArgb(32, 32, 32), SystemColors.GrayText)
            Dim DetailColor As Color = IIf(HostFramework.IsLoggedOn = True, Color.White, SystemColors.Control)
            GridEX_DateRange.RowFormatStyle.ForeColor = ForeColor
            GridEX_DateRange.RowFormatStyle.BackColor = BackColor
            GridEX_DateRange.BackColor = DetailColor
            GridEX_AvailUsers.RowFormatStyle.ForeColor = ForeColor
            GridEX_AvailUsers.RowFormatStyle.BackColor = BackColor
            GridEX_AvailUsers.BackColor = DetailColor
            GridEX_Custom1.RowFormatStyle.ForeColor = ForeColor
            GridEX_Custom1.RowFormatStyle.BackColor = BackColor
            GridEX_Custom1.BackColor = DetailColor
            GridEX_ColorRules.RowFormatStyle.ForeColor = ForeColor
            GridEX_ColorRules.RowFormatStyle.BackColor = BackColor
            GridEX_ColorRules.BackColor = DetailColor

            ' Each panel is bound in its own Try, so one failure is logged and the remaining
            ' panels still bind.
            Try
                LoadColumnDropDown()
            Catch ex As Exception
                LogError.Write(ex, "LoadGridExLayoutList")
            End Try

            Try
                RefreshColors(PreferencesEntity.ColorRulesFileName, True)
            Catch ex As Exception
                LogError.Write(ex, "RefreshColors")
            End Try

            Try
                BindQueries(PreferencesEntity.QueriesFileName)
            Catch ex As Exception
                LogError.Write(ex, "BindQueries")
            End Try

            Try
                BindAvailUsers(Preferences.AvailUsersFileName(EntityName))
            Catch ex As Exception
                LogError.Write(ex, "BindAvailUsers")
            End Try


            Try
                BindPanelCustom1()
            Catch ex As Exception
                LogError.Write(ex, "BindPanelCustom1")
            End Try

            Try
                BindPanelCustom2()
            Catch ex As Exception
                LogError.Write(ex, "BindPanelCustom2")
            End Try

            Try
                BindDateRange(True)
            Catch ex As Exception
                LogError.Write(ex, "BindDateRange")
            End Try

            ' The filter-row menu check mirrors the grid's current FilterMode, so it is true only
            ' for Automatic.
            If usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
                mnuQueryFilterRow.Checked = Janus.Windows.UI.InheritableBoolean.True
            Else
                mnuQueryFilterRow.Checked = Janus.Windows.UI.InheritableBoolean.False
            End If


        Catch ex As Exception
            LogError.Write(ex, "RefreshOptionsUI")
        End Try

    End Sub


#End Region
#Region " ACT! Menu Refresh"

    ''' <summary>
    ''' These Menu Items have happend in the Host Application and change something that needs to be reflected
    ''' in the Host and Impact
    '''  As the ACT! and Outlook tabs cause not Impact to be refrehed 
    ''' when a right hand side list is refreshed then we have the Parent form to refer to.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ACTMenuRefresh()
        ' Records whether the host handlers are currently detached, so the Catch block reattaches
        ' them only in that case.
        Dim handlersRemoved As Boolean = False
        Try
            ' A hidden control, or one not yet placed on a form, is skipped entirely.
            If Not (Me.Visible) Then
                Exit Sub
            End If

            If Me.ParentForm Is Nothing Then
                Exit Sub
            End If

            ' Host handlers are detached during the reload so host events raised meanwhile do not
            ' start this refresh again.
            RemoveHostAppplicationHandlers()
            handlersRemoved = True

            ' Under the host application, a dashboard parent refreshes only while the dashboard
            ' view is current. Otherwise the entity name picks the host view that must be current,
            ' with no custom view on top. For example, Company refreshes only while
            ' ICompanyListView is showing, and unlisted entities refresh whenever the parent is
            ' visible.
            If HostApplicationType = HostApplicationType.ACT Then
                'Don't wast time refreshing if we are on the wrong tab
                If (Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper) Then
                    If (Me.HostApplication.CurrentViewName = "Act.UI.IDashboardView") Then
                        RefreshList()
                    End If
                Else
                    If Not (Me.Parent Is Nothing) Then
                        Select Case EntityName.ToUpper()
                            Case ParentEntity.Contact.ToString.ToUpper
                                If (Me.HostApplication.CurrentViewName = "Act.UI.IContactListView") AndAlso Not (ImpactforACT.IsCustomViewOnTop) Then
                                    RefreshList()
                                End If
                            Case ParentEntity.Company.ToString.ToUpper
                                If (Me.HostApplication.CurrentViewName = "Act.UI.ICompanyListView") AndAlso Not (ImpactforACT.IsCustomViewOnTop) Then
                                    RefreshList()
                                End If
                            Case ParentEntity.Group.ToString.ToUpper
                                If (Me.HostApplication.CurrentViewName = "Act.UI.IGroupListView") AndAlso Not (ImpactforACT.IsCustomViewOnTop) Then
                                    RefreshList()
                                End If
                            Case ParentEntity.Opportunity.ToString.ToUpper
                                If (Me.HostApplication.CurrentViewName = "Act.UI.IOpportunityView") AndAlso Not (ImpactforACT.IsCustomViewOnTop) Then
                                    RefreshList()
                                End If
                            Case "ACTIVITY"
                                If (Me.HostApplication.CurrentViewName = "Act.UI.ITaskView") AndAlso Not (ImpactforACT.IsCustomViewOnTop) Then
                                    RefreshList()
                                End If
                            Case Else

                                If Me.Parent.Visible Then
                                    RefreshList()
                                End If
                        End Select
                    End If
                End If
            Else
                ' Under any other host type, the list refreshes whenever the parent is visible.
                If Me.Parent.Visible Then
                    RefreshList()
                End If
            End If

            ' Handlers are restored on the normal path, and the flag is cleared so the Catch block
            ' cannot add them a second time.
            AddHostAppplicationHandlers()
            handlersRemoved = False
            RemoveHandler ACTMenuSortCommandBar.Click, AddressOf ACTFilter

        Catch ex As Exception
            LogError.Write(ex, "ACTMenuRefresh")
            If handlersRemoved Then AddHostAppplicationHandlers()
        End Try



    End Sub

#End Region

End Class
