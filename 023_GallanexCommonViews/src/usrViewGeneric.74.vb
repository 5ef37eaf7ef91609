' Lookup criteria files are loaded and run against the host framework for companies, groups,
' contacts and opportunities, and the queries list is kept in step with the query files on disk
' and bound to the queries grid. Color-rule grid events are handled here as well. BindQueries sets
' the filter buttons, then builds AryQueries only when it is empty, calling LoadXMLFile_Queries to
' rebuild dsQueries and write the result back. Each Get...FromCriteria function opens a criteria
' file and either builds framework lookups or hands the criteria to the UI lookup manager. Load
' failures raise a message box only while the control is visible. Color-rule check changes are
' saved to the color rules file and refreshed at once unless Ctrl or Shift is held.
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities


Imports Act.UI
Imports Act.UI.Core

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Private Declarations "




#End Region

#Region " Public Declarations "

#End Region

#Region " Private Routines "
    ''' <summary>
    ''' Reads criteria from cFilename and returns the matching companies, sorted like the host's
    ''' current company list. cLookupAll accumulates across calls: when it is Nothing it starts with
    ''' a replace lookup, and later calls append to it, so a caller reusing one variable over
    ''' several files gets their combined result. Returns Nothing if the file cannot be loaded, the
    ''' lookup yields Nothing, or any step throws.
    ''' </summary>
    Private Function GetCompanyListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As CompanyLookup, ByVal UpdateCurrentCompanyList As Boolean) As CompanyList
        Dim CriteriaArray() As Criteria
        Dim cFileStream As IO.FileStream
        Dim cLookup As CompanyLookup = Nothing
        Dim cCompanies As CompanyList = Nothing

        Try
            ' FileMode.Open needs an existing file. A missing file throws an exception that is not
            ' a LoadLookupException, so it reaches the last handler and is only logged.
            cFileStream = New IO.FileStream(cFilename, IO.FileMode.Open)
            Try
                CriteriaArray = Me.HostFramework.Lookups.LoadLookupCriteria(cFileStream)
            Finally
                ' Runs whether or not parsing throws, so the file is released before any exception
                ' reaches the outer handlers.
                cFileStream.Close()
            End Try

            Try
                ' This lookup covers this file alone. Its companies are what gets returned,
                ' separate from the accumulated cLookupAll.
                cLookup = Me.HostFramework.Lookups.LookupCompaniesReplace(CriteriaArray)
                ' When requested, the same criteria are also sent to the UI lookup manager, so the
                ' application's own company lookup reflects this file.
                If UpdateCurrentCompanyList Then Me.HostApplication.UILookupManager.LookupCompanies(CriteriaArray)

                Try
                    If Not cLookup Is Nothing Then
                        ' cLookupAll is updated only when this file's lookup succeeded. It is
                        ' built by a separate framework call, not from cLookup.
                        If cLookupAll Is Nothing Then
                            cLookupAll = Me.HostFramework.Lookups.LookupCompaniesReplace(CriteriaArray)
                        Else
                            cLookupAll = Me.HostFramework.Lookups.LookupCompaniesAppend(CriteriaArray, cLookupAll)
                        End If
                        cCompanies = cLookup.GetCompanies(Me.HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
                    Else
                        cCompanies = Nothing
                    End If

                Catch e As CriteriaValidationException
                Catch ex As Exception
                    ' A validation error is ignored and any other error is logged. Either way
                    ' cCompanies stays Nothing, but cLookupAll may already hold this file's
                    ' criteria.
                    Gallanex.Common.Utilities.LogError.Write(ex, "GetCompanyListFromCriteria:cLookup.GetCompanies")

                End Try

            Catch eCriteriaValidationException As CriteriaValidationException
            Catch eException As Exception
                Gallanex.Common.Utilities.LogError.Write(eException, "GetCompanyListFromCriteria:cLookup")
            End Try

        Catch eLoadLookupException As LoadLookupException

            ' A hidden control swallows the load error with no message and no log entry.
            If Me.Visible Then
                If Not eLoadLookupException.InnerException Is Nothing Then
                    ' With an inner exception only its message is shown. Without one, the file
                    ' name and the outer message are shown.
                    MessageBox.Show(eLoadLookupException.InnerException.Message.ToString & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "I-Contact", MessageBoxButtons.OK)

                Else
                    MessageBox.Show(cFilename & vbNewLine & vbNewLine & eLoadLookupException.Message.ToString & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "I-Contact", MessageBoxButtons.OK)

                End If
            End If
        Catch eLoadLookupException As Exception
            ' Any other failure while opening or reading the file, such as a missing file, is only
            ' logged.
            Gallanex.Common.Utilities.LogError.Write(eLoadLookupException, "GetCompanyListFromCriteria:LoadLookupException")

        End Try

        Return cCompanies
    End Function

    ''' <summary>
    ''' Runs only when dsQueries has a Rules table. It first saves that dataset with its schema to
    ''' the queries file. It then sets the host's current group list, keeping its sort, and shows
    ''' the group list view.
    ''' </summary>
    Private Sub RefreshGrouptListActLookups(ByVal AllContactsList As Act.Framework.Groups.GroupList, ByRef cLookupAll As GroupLookup, ByRef LookupLayoutName As String)
        If Not Me.dsQueries.Tables("Rules") Is Nothing Then
            Me.dsQueries.WriteXml(Me.PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)

            If Not cLookupAll Is Nothing Then
                Me.HostApplication.ApplicationState.CurrentGroupList = cLookupAll.GetGroups(Me.HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
            Else
                ' With no accumulated lookup, the current list falls back to every group the
                ' framework returns.
                Me.HostApplication.ApplicationState.CurrentGroupList = Me.HostFramework.Groups.GetGroups(Me.HostApplication.ApplicationState.CurrentGroupList.SortCriteria)

            End If

            Me.HostApplication.UIGroupManager.ShowListView()
        End If
    End Sub

    ''' <summary>
    ''' Works like GetCompanyListFromCriteria but for groups. The same replace-then-append
    ''' accumulation is applied to cLookupAll, and the result is sorted like the current group list.
    ''' </summary>
    Private Function GetGroupListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As GroupLookup, ByVal UpdateCurrentGroupList As Boolean) As GroupList
        Dim CriteriaArray() As Criteria
        Dim cFileStream As IO.FileStream
        Dim cLookup As GroupLookup = Nothing
        Dim cGroups As GroupList = Nothing

        Try
            cFileStream = New IO.FileStream(cFilename, IO.FileMode.Open)
            Try
                CriteriaArray = Me.HostFramework.Lookups.LoadLookupCriteria(cFileStream)
            Finally
                cFileStream.Close()
            End Try

            Try
                cLookup = Me.HostFramework.Lookups.LookupGroupsReplace(CriteriaArray)
                ' Only when asked does the application's own group lookup switch to these
                ' criteria.
                If UpdateCurrentGroupList Then Me.HostApplication.UILookupManager.LookupGroups(CriteriaArray)

                Try
                    If Not cLookup Is Nothing Then
                        If cLookupAll Is Nothing Then
                            cLookupAll = Me.HostFramework.Lookups.LookupGroupsReplace(CriteriaArray)
                        Else
                            cLookupAll = Me.HostFramework.Lookups.LookupGroupsAppend(CriteriaArray, cLookupAll)
                        End If
                        cGroups = cLookup.GetGroups(Me.HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
                    Else
                        cGroups = Nothing
                    End If

                Catch e As CriteriaValidationException
                Catch ex As Exception
                    ' A validation error is ignored and any other error is logged. cGroups stays
                    ' Nothing in both cases.
                    Gallanex.Common.Utilities.LogError.Write(ex, "GetGroupListFromCriteria:cLookup.GetGroups")

                End Try

            Catch eCriteriaValidationException As CriteriaValidationException
            Catch eException As Exception
                Gallanex.Common.Utilities.LogError.Write(eException, "GetGroupListFromCriteria:cLookup")
            End Try

        Catch eLoadLookupException As LoadLookupException
            ' Same messages as the company version, shown only while the control is visible.
            If Me.Visible Then
                If Not eLoadLookupException.InnerException Is Nothing Then
                    MessageBox.Show(eLoadLookupException.InnerException.Message.ToString & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "I-Contact", MessageBoxButtons.OK)

                Else
                    MessageBox.Show(cFilename & vbNewLine & vbNewLine & eLoadLookupException.Message.ToString & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "I-Contact", MessageBoxButtons.OK)

                End If
            End If
        Catch eLoadLookupException As Exception
            Gallanex.Common.Utilities.LogError.Write(eLoadLookupException, "GetGroupListFromCriteria:LoadLookupException")

        End Try

        Return cGroups

    End Function

    Private Sub RefreshContactListActLookups(ByVal AllContactsList As Act.Framework.Contacts.ContactList, ByRef cLookupAll As ContactLookup, ByRef LookupLayoutName As String)

    End Sub

    ''' <summary>
    ''' Loads criteria into the shared CurrentLookupCriteria field and returns whatever the UI
    ''' lookup manager's contact lookup returns. cLookupAll is not touched. Any caught failure ends
    ''' in the final Return False.
    ''' </summary>
    Private Function GetContactListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As ContactLookup) As Boolean

        Try
            Cursor.Current = Cursors.WaitCursor

            Dim cFileStream As IO.FileStream
            Dim AContactList As ContactList
            Dim LookupLayoutName As String

            cFileStream = New IO.FileStream(cFilename, IO.FileMode.Open)
            Try
                ' The field is set before the lookup runs, so it holds the new criteria even if
                ' the lookup then fails.
                Me.CurrentLookupCriteria = Me.HostFramework.Lookups.LoadLookupCriteria(cFileStream)
            Finally
                cFileStream.Close()
            End Try

            Try
                Return Me.HostApplication.UILookupManager.LookupContact(Me.CurrentLookupCriteria)

            Catch eCriteriaValidationException As CriteriaValidationException
                ' Validation errors are shown to the user here, whereas the company and group
                ' versions pass over them silently.
                MessageBox.Show(eCriteriaValidationException.Message, "Criteria", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch eException As Exception
                Gallanex.Common.Utilities.LogError.Write(eException, "GetContactListFromCriteria:Me.CurrentLookupCriteria")
            End Try

        Catch eLoadLookupException As LoadLookupException
            If Me.Visible Then
                ' Branches are the reverse of the company version. With no inner exception only
                ' the outer message is shown. Otherwise the file name, the outer message and the
                ' inner message are shown, joined by " : ".
                If eLoadLookupException.InnerException Is Nothing Then
                    MessageBox.Show(eLoadLookupException.Message.ToString & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "I-Contact", MessageBoxButtons.OK)

                Else
                    MessageBox.Show(cFilename & vbNewLine & vbNewLine & eLoadLookupException.Message.ToString & " : " & eLoadLookupException.InnerException.Message.ToString & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "I-Contact", MessageBoxButtons.OK)

                End If
            End If
        Catch eLoadLookupException As Exception
            Gallanex.Common.Utilities.LogError.Write(eLoadLookupException, "GetContactListFromCriteria:LoadLookupException")

        End Try

        ' Reached only after a caught exception, since the successful path returns inside the Try.
        Return False

    End Function
    ''' <summary>
    ''' Same pattern as GetContactListFromCriteria but for opportunities, and without the wait
    ''' cursor. It also stores the criteria in CurrentLookupCriteria and returns False after any
    ''' caught failure.
    ''' </summary>
    Private Function GetOpportunityListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As OpportunityLookup) As Boolean

        Try
            Dim cFileStream As IO.FileStream
            Dim cOpportunities As OpportunityList
            Dim LookupLayoutName As String

            cFileStream = New IO.FileStream(cFilename, IO.FileMode.Open)
            Try
                Me.CurrentLookupCriteria = Me.HostFramework.Lookups.LoadLookupCriteria(cFileStream)
            Finally
                cFileStream.Close()
            End Try

            Try
                Return Me.HostApplication.UILookupManager.LookupOpportunities(Me.CurrentLookupCriteria)

            Catch eCriteriaValidationException As CriteriaValidationException
                MessageBox.Show(eCriteriaValidationException.Message, "Criteria", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch eException As Exception
                Gallanex.Common.Utilities.LogError.Write(eException, "GetOpportunityListFromCriteria:cLookup")
            End Try

        Catch eLoadLookupException As LoadLookupException
            If Me.Visible Then
                If eLoadLookupException.InnerException Is Nothing Then
                    ' Both branches include the file name here and use a different caption from
                    ' the other lookups.
                    MessageBox.Show(cFilename & vbNewLine & vbNewLine & eLoadLookupException.Message.ToString & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "Impact Suite", MessageBoxButtons.OK)
                Else
                    MessageBox.Show(cFilename & vbNewLine & vbNewLine & eLoadLookupException.Message.ToString & " : " & eLoadLookupException.InnerException.Message.ToString & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "Impact Suite", MessageBoxButtons.OK)
                End If
            End If
        Catch eLoadLookupException As Exception
            Gallanex.Common.Utilities.LogError.Write(eLoadLookupException, "GetOpportunityListFromCriteria:LoadLookupException")

        End Try

        Return False

    End Function



    Private Sub GridEX_Queries_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Queries.LoadingRow

    End Sub

#End Region

#Region " Friend Routines "


    ''' <summary>
    ''' Sets the filter buttons on every call, then builds the queries list only once. Returns
    ''' Nothing when AryQueries already holds items, and also when an exception is logged, since the
    ''' function then ends without a Return.
    ''' </summary>
    Friend Function BindQueries(ByVal TypesFilename As String) As Collections.ArrayList
        Dim OrigRow As Integer
        Dim QRow As DataRow

        Try
            Me.btnFilterApply.BackColor = System.Drawing.Color.Transparent
            ' Apply stays enabled in both cases. Save and Clear need a filter condition.
            If Not Me.FilterEditorJanus.FilterCondition Is Nothing Then
                Me.btnFilterSave.Enabled = True
                Me.btnFilterApply.Enabled = True
                Me.btnFilterClear.Enabled = True
            Else
                Me.btnFilterSave.Enabled = False
                Me.btnFilterApply.Enabled = True
                Me.btnFilterClear.Enabled = False

            End If

            ' An empty list that is not Nothing counts as unbuilt, so the rows are loaded again.
            If Not Me.AryQueries Is Nothing Then
                If Me.AryQueries.Count <> 0 Then
                    Return Nothing
                End If
            End If

            ' Company, contact, opportunity and group tables read QueriesFileName, and every other
            ' table reads FilterFileName.
            Select Case Me.HostTableName
                Case ACTData.ACTTableName.Company, ACTData.ACTTableName.Contact, ACTData.ACTTableName.Opportunity, ACTData.ACTTableName.Group
                    LoadXMLFile_Queries(Me.PreferencesEntity.QueriesFileName)

                Case Else
                    LoadXMLFile_Queries(Me.PreferencesEntity.FilterFileName)
            End Select
            ' For tables other than the toolkit, this second call clears the table and loads it
            ' again from QueriesFileName.
            If Me.HostTableName <> ACTData.ACTTableName.Toolkit Then
                ' LoadXMLFile_Queries clears Rules and then exits for tables it has no extension
                ' for. For such tables, both calls leave the Rules table empty.
                LoadXMLFile_Queries(Me.PreferencesEntity.QueriesFileName)
            End If

            Me.AryQueries = New Collections.ArrayList

            ' Every row is marked disabled before being wrapped, so the bound list starts
            ' unchecked whatever was stored.
            For Each QRow In Me.dsQueries.Tables("Rules").Rows
                QRow("isEnabled") = False
                Me.AryQueries.Add(GridExFunctions.GridExBase(Me.GridEX_Queries, QRow, 0, "Key", Nothing))
            Next


            ' Sorts the whole list by Key. With no rows the upper bound passed is -1.
            Arrays.SortObjectCol(Me.AryQueries, 0, Me.AryQueries.Count - 1, "Key")
            ' The grid's row position is put back after rebinding. It now indexes the sorted list,
            ' so it can point at a different query than before.
            OrigRow = Me.GridEX_Queries.Row
            Me.GridEX_Queries.SetDataBinding(Me.AryQueries, "")
            Me.GridEX_Queries.Row = OrigRow

            Return Me.AryQueries

        Catch eException As Exception
            Gallanex.Common.Utilities.LogError.Write(eException, "BindQueries")

        End Try

    End Function
    ''' <summary>
    ''' Rebuilds the Rules table from QueryFilename, drops rows whose query file is gone, adds rows
    ''' for new query files, and saves the result. Exits before touching anything when the framework
    ''' is not logged on.
    ''' </summary>
    Private Sub LoadXMLFile_Queries(ByVal QueryFilename As String)

        If Not Me.HostFramework.IsLoggedOn Then Exit Sub

        Me.dsQueries.Tables("Rules").Rows.Clear()
        Dim cRows As Collections.ArrayList
        Dim i As Integer

        Try
            ' The extension picks which files count as this table's queries. Any other table exits
            ' here with Rules already cleared.
            Dim Extension = ".QRY"
            Select Case Me.HostTableName
                Case ACTData.ACTTableName.Company
                    Extension = ".QRY"
                Case ACTData.ACTTableName.Contact
                    Extension = ".CRY"
                Case ACTData.ACTTableName.Group
                    Extension = ".GRY"
                Case ACTData.ACTTableName.Opportunity
                    Extension = ".ORY"
                Case ACTData.ACTTableName.Toolkit
                    Extension = ".FLT"
                Case Else
                    Exit Sub
            End Select

            If IO.File.Exists(QueryFilename) Then
                Try
                    ' Load errors are ignored, keeping whatever was read. The loop then deletes
                    ' only the first row in the first table whose KEY is null and stops.
                    Me.dsQueries.ReadXml(QueryFilename)
                    Dim row As DataRow
                    For Each row In Me.dsQueries.Tables(0).Rows
                        If row("KEY") Is System.DBNull.Value Then
                            row.Delete()
                            Exit For
                        End If
                    Next
                Catch e As Exception
                End Try
            Else
                ' No file yet, so the just-cleared dataset is written with its schema, creating an
                ' empty queries file.
                Me.dsQueries.WriteXml(QueryFilename, XmlWriteMode.WriteSchema)
            End If

            cRows = New Collections.ArrayList
            Dim QRow
            For Each QRow In Me.dsQueries.Tables("Rules").Rows
                ' Collects rows whose file is missing. For example, a company row with Key
                ' "Active" needs Queries\Active.QRY under the workgroup path.
                If IO.File.Exists(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + QRow("Key") + Extension) = False Then
                    cRows.Add(QRow)
                End If
            Next

            ' Removal happens in a second pass because changing a DataRowCollection while For Each
            ' walks it throws.
            For i = 0 To cRows.Count - 1
                Me.dsQueries.Tables("Rules").Rows.Remove(cRows.Item(i))
            Next
            ' Commits the removals and the earlier null-key delete, so none remain as pending
            ' changes.
            Me.dsQueries.Tables("Rules").AcceptChanges()

            Dim DSqryMgr As IO.DirectoryInfo
            Select Case Me.HostTableName
                Case ACTData.ACTTableName.Toolkit
                    ' Toolkit queries live in a per-entity folder under the workgroup. All other
                    ' tables use the shared Queries folder.
                    DSqryMgr = New IO.DirectoryInfo(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName & "\")
                Case Else
                    DSqryMgr = New IO.DirectoryInfo(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
            End Select

            Dim FQryMgr As IO.FileInfo() = DSqryMgr.GetFiles("*" & Extension)

            Dim DRow As DataRow, UnOrderR As IO.FileInfo, foundrow As Integer
            For Each UnOrderR In FQryMgr
                foundrow = 0
                For Each DRow In Me.dsQueries.Tables("Rules").Rows
                    ' The key is the file name minus its last four characters, the dot and
                    ' three-letter extension: "Active.QRY" gives "Active".
                    If DRow("Key") = UnOrderR.Name.Substring(0, UnOrderR.Name.Length - 4) Then
                        foundrow = 1
                        Exit For
                    End If
                Next
                ' Only files with no matching row are added, as disabled "Lookup-!" rows at the
                ' end, so existing rows keep their order and settings.
                If foundrow = 0 Then
                    Dim newRow As DataRow = Me.dsQueries.Tables("Rules").NewRow
                    newRow.Item("isEnabled") = False
                    newRow.Item("Key") = UnOrderR.Name.Substring(0, UnOrderR.Name.Length - 4)
                    newRow.Item("FilterType") = "Lookup-!"
                    Me.dsQueries.Tables("Rules").Rows.Add(newRow)
                End If
            Next
            ' Saves the pruned and extended table, so the next load starts from a file matching
            ' the folder.
            Me.dsQueries.WriteXml(QueryFilename, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadXMLFile_Queries")
        End Try


    End Sub


#End Region

    ''' <summary>
    ''' A right-click on the data area enables the select and refresh items and tags them with this
    ''' grid's name, recording which grid the shared popup was opened from. Right-clicks on the
    ''' column headers or group-by box show no menu.
    ''' </summary>
    Private Sub GridEX_ColorRules_MouseDown(sender As Object, e As MouseEventArgs) Handles GridEX_ColorRules.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case Me.GridEX_ColorRules.HitTest(e.X, e.Y)
                Case Janus.Windows.GridEX.GridArea.ColumnHeaders, Janus.Windows.GridEX.GridArea.GroupByBox
                Case Else
                    Me.bbSelectAll.Enabled = True
                    Me.bbSelectNone.Enabled = True
                    Me.bbSelectAll.Tag = "GridEX_ColorRules"
                    Me.bbSelectNone.Tag = "GridEX_ColorRules"
                    Me.bbRefreshPanels.Enabled = True
                    Me.bbRefreshPanels.Tag = "GridEX_ColorRules"
                    Me.PopupMenuPanelGeneric.ShowPopup(Control.MousePosition)
            End Select
        End If
    End Sub

    Private Sub GridEX_ColorRules_DoubleClick(sender As Object, e As EventArgs) Handles GridEX_ColorRules.DoubleClick
        ' Opens the designer on its color rules tab.
        Me.OpenDesigner("TabColorRules")
    End Sub

    ''' <summary>
    ''' Acts only on the selector column. It copies the current row's checked state to every Rules
    ''' row in dsColorsRule with the same Key, then saves the color rules file.
    ''' </summary>
    Private Sub GridEX_ColorRules_CellValueChanged(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_ColorRules.CellValueChanged
        Try

            If e.Column.ActAsSelector Then
                Dim nIsEnabled As Boolean = False
                Dim cKey As String
                Dim DRow As DataRow
                nIsEnabled = Me.GridEX_ColorRules.GetRow.IsChecked
                cKey = Me.GridEX_ColorRules.GetRow.DataRow.Key
                For Each DRow In Me.dsColorsRule.Tables("Rules").Rows
                    If DRow("Key") = cKey Then DRow("isEnabled") = nIsEnabled
                Next
                Me.dsColorsRule.WriteXml(Me.PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)
                ' Equality is exact, so Ctrl alone or Shift alone defers the refresh by setting
                ' NeedToRefreshAfterSelectingMultiples, while Ctrl+Shift together matches neither
                ' and refreshes at once.
                If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
                    Me.RefreshList()
                    Me.RefreshColors(Me.PreferencesEntity.ColorRulesFileName, True)
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
                Exit Sub
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_ColorRules_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_ColorRules_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_ColorRules.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                ' Each record is styled from its rule's FormatStyle, previewing the rule, and its
                ' check box mirrors the rule's Enabled flag.
                Dim GridRule As GridExFunctions.myGridEXFormatCondition = e.Row.DataRow
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(GridRule.FormatStyle)
                e.Row.CheckState = IIf(GridRule.Enabled, Janus.Windows.GridEX.RowCheckState.Checked, Janus.Windows.GridEX.RowCheckState.Unchecked)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_ColorRules_FormattingRow")
        End Try
    End Sub

    Private Sub GridEX_ColorRules_LoadingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_ColorRules.LoadingRow
        Try
            ' With HideIconsGDIError set, rows load with no check state or icon.
            If Me.HideIconsGDIError Then Exit Sub
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
                e.Row.Cells(0).CellDisplayType = Janus.Windows.GridEX.ColumnType.Image
                ' The first cell shows the "true" or "false" image from ImageListTrueFalsePrefs,
                ' matching the checked state just set.
                e.Row.Cells(0).Image = IIf(e.Row.IsChecked = True, Me.ImageListTrueFalsePrefs.Images("true"), Me.ImageListTrueFalsePrefs.Images("false"))
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_ColorRules_LoadingRow")
        End Try
    End Sub
End Class
