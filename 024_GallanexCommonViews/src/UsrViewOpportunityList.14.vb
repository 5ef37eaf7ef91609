' Handles the option checkboxes, selection buttons, filter commands and opportunity creation for
' an opportunity list control. Task-option rules live in the "Rules" table of oDSTasksOptions and
' are kept in an XML file. Ticking an option updates its row, rewrites the file, rebinds the
' options grid and refreshes the list. Lookup Selected passes the tagged opportunities to the host
' application, then deletes every other row from the grid. Filter commands switch between a filter
' row and a query panel and save the grid and panel layouts so the choice persists.
#Region " Imports "

Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Gallanex.Common.Utilities.GallanexEnumorators

#End Region

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

#Region " Private Class Members "

#End Region

#Region " Grid Events "

    ''' <summary>
    ''' Only changes in the selector (checkbox) column are handled. Every "Rules" row whose Key
    ''' matches the current grid row's key gets its isEnabled set to the row's new check state.
    ''' </summary>
    Private Sub GridEX_Options_CellValueChanged(ByVal sender As Object, _
            ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Options.CellValueChanged
        Try

            If e.Column.ActAsSelector Then
                Dim blnIsChecked As Boolean = False
                blnIsChecked = GridEX_Options.GetRow.IsChecked
                Dim strkey As String = CStr(GridEX_Options.GetRow.DataRow.Key)
                For Each RowOptions As DataRow In oDSTasksOptions.Tables("Rules").Rows
                    If RowOptions.Item("Key") = strkey Then
                        RowOptions.Item("isEnabled") = blnIsChecked
                    End If
                Next
                ' The file is written with its schema so that the reload in BindTaskOptions brings
                ' back typed columns. The options grid is then rebuilt from that file rather than
                ' from the in-memory table.
                oDSTasksOptions.WriteXml(PreferencesOLP.xmlFileNameTaskOptions, System.Data.XmlWriteMode.WriteSchema)
                BindTaskOptions(PreferencesOLP.xmlFileNameTaskOptions)
                ' Not binds looser than =, so the list refreshes unless the modifier state is
                ' exactly Ctrl or exactly Shift. With Ctrl+Shift held together, ModifierKeys
                ' equals neither value, so it still refreshes. A held Ctrl or Shift only sets the
                ' flag, which avoids one refresh per click while several options are ticked.
                If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
                    RefreshOpportunityListPlus()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            Call LogError.Write(ex, "GridEX_Options_CellValueChanged")
        End Try

    End Sub

    Private Sub GridEX_Options_FormattingRow(ByVal sender As System.Object, _
            ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Options.FormattingRow

    End Sub

    ''' <summary>
    ''' The check box of each record row shows the Enabled value of its bound format condition.
    ''' There is no Try here, so a bound item of any other type makes the casts throw out of the
    ''' handler.
    ''' </summary>
    Private Sub GridEX_Options_LoadingRow(ByVal sender As System.Object, _
            ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Options.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(DirectCast(e.Row.DataRow, _
             GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled
        End If
    End Sub

    ''' <summary>
    ''' Reloads the rules from PreferencesOLP.xmlFileNameTaskOptions and mirrors each rule into
    ''' preferences. It then wraps each row as a grid item and binds the list sorted by SortID.
    ''' </summary>
    Public Sub BindTaskOptions(ByVal TypesFilename As String)
        Try
            LoadXMLFile_TaskOptions(PreferencesOLP.xmlFileNameTaskOptions)
            AryTaskOptions = New ArrayList
            For Each dataRow As DataRow In oDSTasksOptions.Tables("Rules").Rows
                ' Boolean.ToString gives "True" or "False", and ToUpper turns these into the
                ' "TRUE"/"FALSE" strings that preference checks elsewhere compare against. The key
                ' is the rule's display text in Column2.
                PreferencesOLP.SetValue(CStr(dataRow("Column2")), dataRow("isEnabled").ToString.ToUpper)
                AryTaskOptions.Add(GridExFunctions.GridExBase(GridEX_Options, dataRow, 0, "KEY", Nothing))
            Next
            ' Sorts the whole range 0 to Count-1, so the grid order follows SortID and not the row
            ' order in the file.
            Arrays.SortObjectCol(AryTaskOptions, 0, AryTaskOptions.Count - 1, "SortID")
            GridEX_Options.SetDataBinding(AryTaskOptions, "")
        Catch ex As Exception
            Call LogError.Write(ex, "BindTaskOptions")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rules table from the given XML file, or seeds it with defaults when the file is
    ''' missing. It then writes the table back and reloads it, so the table always ends up holding
    ''' what is on disk.
    ''' </summary>
    Public Sub LoadXMLFile_TaskOptions(ByVal TableName As String)
        Try
            ' ReadXml adds rows to what the table already holds, so the rows are cleared first to
            ' avoid duplicates.
            oDSTasksOptions.Tables("Rules").Rows.Clear()
            If File.Exists(TableName) Then
                oDSTasksOptions.ReadXml(TableName)
            Else
                ' Five default rules, each with Key equal to its display text and SortID 1 to 5.
                ' Only "Show Private" starts enabled.
                Dim Row As DataRow = Nothing
                Row = oDSTasksOptions.Tables("Rules").NewRow
                Row.Item("Column2") = "Show Private"
                Row.Item("isEnabled") = True
                Row.Item("Key") = "Show Private"
                Row.Item("SortID") = 1
                oDSTasksOptions.Tables("Rules").Rows.Add(Row)

                Row = oDSTasksOptions.Tables("Rules").NewRow
                Row.Item("Column2") = "Only Show Timeless"
                Row.Item("isEnabled") = False
                Row.Item("Key") = "Only Show Timeless"
                Row.Item("SortID") = 2
                oDSTasksOptions.Tables("Rules").Rows.Add(Row)

                Row = oDSTasksOptions.Tables("Rules").NewRow
                Row.Item("Column2") = "Show Cleared Tasks"
                Row.Item("isEnabled") = False
                Row.Item("Key") = "Show Cleared Tasks"
                Row.Item("SortID") = 3
                oDSTasksOptions.Tables("Rules").Rows.Add(Row)

                Row = oDSTasksOptions.Tables("Rules").NewRow
                Row.Item("Column2") = "Show Outlook Tasks"
                Row.Item("isEnabled") = False
                Row.Item("Key") = "Show Outlook Tasks"
                Row.Item("SortID") = 4
                oDSTasksOptions.Tables("Rules").Rows.Add(Row)

                Row = oDSTasksOptions.Tables("Rules").NewRow
                Row.Item("Column2") = "Use ACT's Internal Color Rules"
                Row.Item("isEnabled") = False
                Row.Item("Key") = "Use ACT's Internal Color Rules"
                Row.Item("SortID") = 5
                oDSTasksOptions.Tables("Rules").Rows.Add(Row)

            End If
            ' A zero-row table, for example from an existing file with no rules, is not written.
            ' The re-read below then loads whatever that file holds.
            If Not oDSTasksOptions.Tables("Rules").Rows.Count = 0 Then oDSTasksOptions.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
            oDSTasksOptions.Tables("Rules").Rows.Clear()
            oDSTasksOptions.ReadXml(TableName)
        Catch ex As Exception
            Call LogError.Write(ex, "LoadXMLFile_TaskOptions")
        End Try
    End Sub

    ''' <summary>
    ''' Tags every row position from 0 to RowCount-1.
    ''' </summary>
    Private Sub uiButtonTagAll_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles uiButtonTagAll.Click
        Try

            Dim I As Integer
            For I = 0 To usrGridExOpps.GridEX_Opps.RowCount - 1
                usrGridExOpps.GridEX_Opps.SelectedItems.Add(I)
            Next
        Catch ex As Exception
            Call LogError.Write(ex, "uiButtonTagAll_Click")
        End Try
    End Sub

    Private Sub uibtnUntagAll_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles uibtnUntagAll.Click
        usrGridExOpps.GridEX_Opps.SelectedItems.Clear()
    End Sub

    ''' <summary>
    ''' Hands the tagged opportunities to the host as its current list, then trims the grid down to
    ''' those same rows.
    ''' </summary>
    Private Sub uibuttonLookupSelected_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles uibuttonLookupSelected.Click

        Try

            ' The list is built before the selection is touched below, so it reflects the rows the
            ' user tagged.
            Dim mOpportunityList As OpportunityList = GetOpportunitytList(usrGridExOpps.GridEX_Opps)

            'sets default view to opportunity lookup
            If Not HostApplication Is Nothing Then

                HostApplication.ApplicationState.SetCurrentOpportunityList(mOpportunityList, _
                   New Global.Act.UI.UILookupManager.SimpleOpportunityQuery(Nothing, Nothing, _
                    Global.Act.UI.UILookupManager.SimpleOpportunityQuery.OpportunityQueryType.OpenOpportunities))

            End If

            ' Records which positions were selected. With zero rows the bounds 0 To -1 give an
            ' empty array and both loops are skipped.
            Dim selectedSignature(0 To usrGridExOpps.GridEX_Opps.RowCount - 1) As Boolean
            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In usrGridExOpps.GridEX_Opps.SelectedItems
                selectedSignature(item.Position) = True
            Next item

            ' Unselect all, to avoid "backwards selection"
            usrGridExOpps.GridEX_Opps.SelectedItems.Clear()

            ' Reselect everything that wasn't previously selected
            usrGridExOpps.GridEX_Opps.Row = -3
            Dim i As Int32
            For i = 0 To usrGridExOpps.GridEX_Opps.RowCount - 1
                If selectedSignature(i) = False Then
                    If usrGridExOpps.GridEX_Opps.Row = -3 Then usrGridExOpps.GridEX_Opps.Row = i
                    usrGridExOpps.GridEX_Opps.SelectedItems.Add(i)
                End If
            Next i
            ' Deletes the rows that are now selected, which are the ones that were not tagged. For
            ' example, with five rows and rows 1 and 3 tagged, rows 0, 2 and 4 are reselected and
            ' deleted, leaving rows 1 and 3.
            uiBtnRemoveSelected_Click(sender, e)

        Catch ex As Exception
            Call LogError.Write(ex, "uibuttonLookupSelected_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Builds an OpportunityList from the selected record rows of the given grid. Group and other
    ''' non-record rows are skipped in both passes so the count and the filled IDs agree. It returns
    ''' Nothing for a Nothing grid or after logging an error.
    ''' </summary>
    Public ReadOnly Property GetOpportunitytList(ByVal cGridEX As Janus.Windows.GridEX.GridEX) _
            As OpportunityList
        Get
            Try
                If cGridEX Is Nothing Then Return Nothing
                Dim Count As Integer = 0
                For Each Item As Janus.Windows.GridEX.GridEXSelectedItem In cGridEX.SelectedItems
                    If Item.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        Count += 1
                    End If
                Next

                Dim aGuid(Count) As Guid
                Dim i As Integer = 0
                For Each Item As Janus.Windows.GridEX.GridEXSelectedItem In cGridEX.SelectedItems
                    If Item.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' Each record's bound data must expose the "OPPORTUNITY OpportunityID"
                        ' field as a Guid, otherwise the conversion throws and Nothing is
                        ' returned.
                        aGuid(i) = CType(Item.GetRow.DataRow.item("OPPORTUNITY OpportunityID"), Guid)
                        i += 1
                    End If
                Next
                Return Classes.Opportunities.GetOpportunityListByGuids(HostFramework, aGuid)
            Catch ex As Exception
                Call LogError.Write(ex, "GetOpportunitytList:GridEx")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Deletes the selected grid rows even when the grid normally forbids deletion. The control's
    ''' grid handlers are detached during the delete so they do not react to it. If Delete throws,
    ''' the catch only logs, and AllowDelete and the handlers stay as set here.
    ''' </summary>
    Private Sub uiBtnRemoveSelected_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles uiBtnRemoveSelected.Click
        Try
            Dim mAllowDelete As Janus.Windows.GridEX.InheritableBoolean = usrGridExOpps.GridEX_Opps.AllowDelete
            usrGridExOpps.GridEXRemoveHandlers()
            usrGridExOpps.GridEX_Opps.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            usrGridExOpps.GridEX_Opps.Delete()
            usrGridExOpps.GridEX_Opps.AllowDelete = mAllowDelete
            usrGridExOpps.GridEXAddHandlers()
        Catch ex As Exception
            Call LogError.Write(ex, _
                "uiBtnRemoveSelected_Click:GridEX_Files.Delete")
        End Try
    End Sub

    ''' <summary>
    ''' Selects exactly the rows that were not selected, using the same clear-then-reselect steps as
    ''' uibuttonLookupSelected_Click. The first newly selected row becomes the current row.
    ''' </summary>
    Private Sub InvertSelection(ByVal grid As Janus.Windows.GridEX.GridEX)
        Dim selectedSignature(0 To grid.RowCount - 1) As Boolean
        For Each item As Janus.Windows.GridEX.GridEXSelectedItem In grid.SelectedItems
            selectedSignature(item.Position) = True
        Next item

        ' Unselect all, to avoid "backwards selection"
        grid.SelectedItems.Clear()

        ' Reselect everything that wasn't previously selected
        grid.Row = -3
        For i As Integer = 0 To grid.RowCount - 1
            If Not selectedSignature(i) Then
                If grid.Row = -3 Then grid.Row = i
                grid.SelectedItems.Add(i)
            End If
        Next i
    End Sub

#End Region

#Region " Filter Commands "

    ''' <summary>
    ''' Opens the filter manager modally on the opportunity grid and saves preferences only after
    ''' the dialog closes.
    ''' </summary>
    Private Sub QueryList()

        Dim frmFilterManage_NEW As New Gallanex.Common.GridEx.frmFilterManage(usrGridExOpps.GridEX_Opps)
        frmFilterManage_NEW.ShowDialog()
        Call SavePreferences()

    End Sub

    Private Sub QueryManage()

        Dim frmFilterManage_NEW As New Gallanex.Common.GridEx.frmFilterManage(usrGridExOpps.GridEX_Opps)
        frmFilterManage_NEW.ShowDialog()
        Call SavePreferences()

    End Sub

    ''' <summary>
    ''' With no active filter, offers to start a new query. Otherwise it stores the current filter
    ''' under a name the user enters.
    ''' </summary>
    Private Sub QuerySave()

        Try
            If usrGridExOpps.GridEX_Opps.RootTable.FilterCondition Is Nothing Then
                ' The single-line If runs both QueryClear and UpdateQueryPanelUI only when the
                ' user answers Yes.
                If MessageBox.Show("There is no query to save at this time. " & _
                "Do you want to create a new query?", _
                "Gallanex.UI.Impact.OpportunityList.v4", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question) = DialogResult.Yes Then QueryClear() : UpdateQueryPanelUI()
            Else

                'Ask user to enter name of Query
                Dim frmBox As New frmDataEntryTextBox
                frmBox.label1.Text = "Enter the query name"
                If frmBox.ShowDialog() = _
                        DialogResult.OK Then
                    ' The stored filter holds the condition text as Description and the user's
                    ' name as Tag. A new Guid is its Key, so two queries given the same name do
                    ' not collide.
                    Dim iGridExStoredFilter As New Janus.Windows.GridEX.GridEXStoredFilter
                    iGridExStoredFilter.Description = usrGridExOpps.GridEX_Opps.RootTable.FilterCondition.FilterCondition.ToString
                    iGridExStoredFilter.Tag = frmBox.TextBox1.Text.ToString
                    iGridExStoredFilter.Key = Guid.NewGuid.ToString

                    ' A clone is stored so that later edits to the live filter do not change the
                    ' saved query.
                    iGridExStoredFilter.FilterCondition = usrGridExOpps.GridEX_Opps.RootTable.FilterCondition.FilterCondition.Clone
                    usrGridExOpps.GridEX_Opps.RootTable.StoredFilters.Add(iGridExStoredFilter)
                    Call SavePreferences()
                End If
            End If
        Catch ex As Exception
            Call LogError.Write(ex, "mnuFilterSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the active filter and saves preferences, the grid layout for the current
    ''' EntityViewMode and the panel layout.
    ''' </summary>
    Private Sub QueryClear()
        Try
            usrGridExOpps.GridEX_Opps.RootTable.FilterCondition = Nothing
            Call SavePreferences()
            GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(EntityViewMode.ToString), usrGridExOpps.GridEX_Opps)
            PanelSaveLayouts(PreferencesOLP.xmlFileNamePanelLayout, UiPanelManager1)
        Catch ex As Exception
            Call LogError.Write(ex, "QueryClear")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the filter panel sized to the editor docked at its top, plus 6 pixels of height.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        DirectCast(sender, Janus.Windows.FilterEditor.FilterEditor).Dock = DockStyle.Top
        uiPanelFilter.ClientSize = New Drawing.Size(DirectCast(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width, DirectCast(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 6)
    End Sub

    ''' <summary>
    ''' Toggles the grid's automatic filter row. When turning it on, it colours the row pale yellow
    ''' and sets its prompt. Both layouts are saved so the toggle survives a restart.
    ''' </summary>
    Public Sub UpdateFilterRowUI()
        Try
            If usrGridExOpps.GridEX_Opps.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                usrGridExOpps.GridEX_Opps.FilterMode = Janus.Windows.GridEX.FilterMode.None
            Else
                usrGridExOpps.GridEX_Opps.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                usrGridExOpps.GridEX_Opps.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                usrGridExOpps.GridEX_Opps.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowInputPrompt) = "Enter lookup text on this line, then hit the 'Enter' key"
            End If
            Call GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(EntityViewMode.ToString), usrGridExOpps.GridEX_Opps)
            Call PanelSaveLayouts(PreferencesOLP.xmlFileNamePanelLayout, UiPanelManager1)
        Catch ex As Exception
            Call LogError.Write(ex, "UpdateFilterRowUI")
        End Try
    End Sub

    ''' <summary>
    ''' Flips the query panel's closed state. Hidden columns get NoEdit and visible ones get Combo,
    ''' and the editor is reloaded so it picks up these edit types.
    ''' </summary>
    Public Sub UpdateQueryPanelUI()

        UiPanelManager1.FindPanel(uiPanelFilter.Name).Closed = Not _
           UiPanelManager1.FindPanel(uiPanelFilter.Name).Closed
        For Each Col As Janus.Windows.GridEX.GridEXColumn In usrGridExOpps.GridEX_Opps.RootTable.Columns
            If Not Col.Visible Then
                Col.FilterEditType = Janus.Windows.GridEX.FilterEditType.NoEdit
            Else
                Col.FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            End If
        Next
        FilterEditor1.Reload()

    End Sub

    ''' <summary>
    ''' With FilterModeStyle "PANEL", the preference FilterModeSwitch acts as the toggle. Any value
    ''' other than "TRUE", including a missing one, opens the panel and stores "TRUE". Any other
    ''' style toggles the filter row instead, and in that case no layouts are saved.
    ''' </summary>
    Public Sub UpdateFilterUI()
        Try
            If PreferencesOLP.GetValue("FilterModeStyle") = "PANEL" Then
                If PreferencesOLP.GetValue("FilterModeSwitch") = "TRUE" Then
                    PreferencesOLP.SetValue("FilterModeSwitch", "FALSE")
                    UiPanelManager1.FindPanel(uiPanelFilter.Name).Closed = True
                Else
                    PreferencesOLP.SetValue("FilterModeSwitch", "TRUE")
                    UiPanelManager1.FindPanel(uiPanelFilter.Name).Closed = False
                End If
            Else
                If usrGridExOpps.GridEX_Opps.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                    usrGridExOpps.GridEX_Opps.FilterMode = Janus.Windows.GridEX.FilterMode.None
                Else
                    usrGridExOpps.GridEX_Opps.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                    usrGridExOpps.GridEX_Opps.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    usrGridExOpps.GridEX_Opps.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowInputPrompt) = "Enter lookup text on this line, then hit the 'Enter' key"
                End If
            End If
        Catch ex As Exception
            Call LogError.Write(ex, "UsrTasksGridEx:UpdateFilterUI")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes only while the host shows the opportunity view. With no host it refreshes on every
    ''' tick.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not HostApplication Is Nothing Then
            If HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then RefreshOpportunityListPlus()
        Else
            RefreshOpportunityListPlus()
        End If
    End Sub

#End Region

#Region " Create Commands "

    ''' <summary>
    ''' Both parameterless and event-style overloads forward to the main CreateOpportunity with no
    ''' contact, company or group lists.
    ''' </summary>
    Friend Sub CreateOpportunity()
        Try
            CreateOpportunity(usrGridExOpps.GridEX_Opps, Nothing, Nothing, Nothing)
        Catch ex As Exception
            Call LogError.Write(ex, "CreateOpportunity")
        End Try
    End Sub

    Friend Sub CreateOpportunity(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CreateOpportunity(usrGridExOpps.GridEX_Opps, Nothing, Nothing, Nothing)
        Catch ex As Exception
            Call LogError.Write(ex, "CreateOpportunity:GridEX")
        End Try
    End Sub

    ''' <summary>
    ''' Picks a title, creates an open opportunity, optionally links the current contact and opens
    ''' it for editing. mNew is never set True, so the result is False on every path, including a
    ''' thrown exception, after which the function ends without a Return.
    ''' </summary>
    Friend Function CreateOpportunity(ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal cContactList As ContactList, ByVal cCompanyList As CompanyList, ByVal cGroupList As GroupList) As Boolean

        Try

            Dim mCurrentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
            Dim mNew As Boolean
            Dim mTitle As String = "New Opportunity"
            Dim mContinue As Boolean
            Dim mUseSystemNumber As Boolean = False

            mContinue = True

            ' With SeriesSwitch "FALSE" the title is "Untitled". Otherwise the next-number dialog
            ' supplies it, and cancelling that dialog stops creation.
            If PreferencesOLP.GetValue("SeriesSwitch") = "FALSE" Then
                mTitle = "Untitled"
                mUseSystemNumber = True
            Else
                Dim mfrmNextNumber As New frmNextNumber(HostApplication, HostFramework, CurrentOpportunity, PreferencesOLP)
                If mfrmNextNumber.ShowDialog() = DialogResult.OK Then
                    mTitle = mfrmNextNumber.SelectedNumber
                    mUseSystemNumber = True
                Else
                    mContinue = False
                End If
            End If

            If mContinue Then
                mNew = False
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                Dim o As Opportunity = Nothing

                ' New opportunities go into the first stage of the first sales process. If either
                ' list is empty the indexing throws and the error is only logged.
                Dim s As Stage = HostFramework.StageManager.Processes(0).Stages(0)

                ' The close date is today's date, with no time part, plus 60 days.
                o = HostFramework.Opportunities.CreateOpportunity( _
                        mTitle, _
                         OpportunityStatus.Open, _
                        s, _
                        Date.Now.Date.AddDays(60), _
                        False)
                ' Requires a current contact in the host application state. Update is called after
                ' changing the contacts so the new link is saved.
                If PreferencesOLP.GetValue("AttachCurrentContact") = "TRUE" Then
                    o.UpdateContacts(New System.Guid() {HostApplication.ApplicationState.CurrentContact.ID}, Nothing)
                    o.Update()

                End If

                Me.EditOpportunity(o.ID)

                Return mNew
            Else
                Return False
            End If

        Catch ex As Exception
            Call LogError.Write(ex, "CreateOpportunity")
        End Try

    End Function

#End Region

End Class
