' Holds the state accessors and helpers of the generic entity view control: a lazily created Word
' automation object, the stored sort criteria, the virtual-mode decision, grid row and selection
' accessors, a readable filter string, the sub-item dataset, and conversion of grid sort keys into
' Act sort criteria. VirtualModeUpdate is the only code here that writes _VirtualMode, and the
' read-only VirtualMode property returns whatever value was stored by the last call to it.
' CurrentHistorySort and CurrentNoteSort both pass through to CustomTableSortCriteria, so all
' three share one array. Most members log exceptions through LogError.Write and return Nothing or
' False rather than throwing.
Imports System.Collections.Generic
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx.GridEXPrintable
Imports Gallanex.Common.Interfaces
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.UI.UIDesign
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views.Unbound
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports System.Linq
Imports Gallanex.UI.Mail
Imports Gallanex.Common.WebService

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Reports only whether a Word reference is held, without touching it; unlike reading oWord,
    ''' this never starts Word.
    ''' </summary>
    Public ReadOnly Property isoWordOpen() As Boolean
        Get
            If _oWord Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Late-bound COM object, so the members called on it, such as visible, are resolved at run
    ''' time.
    ''' </summary>
    Public Property oWord() As Object
        Get

            ' Word is started on first read only. If creation fails, a message box is shown,
            ' _oWord stays Nothing, and the getter returns Nothing, so callers must check the
            ' result.
            If _oWord Is Nothing Then
                Try
                    _oWord = CreateObject("Word.Application")
                Catch objException As System.Runtime.InteropServices.COMException


                    MessageBox.Show("Error getting Word Application: " & objException.Message, "GetObject:InteropServices COMException", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                Catch ex As Exception
                    MessageBox.Show("Microsoft Word failed to respond." & " Windows returned this error: " & ex.Message & " Please reboot your PC and try again.", "Impact Word", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

            ' Word is shown only when the display-errors file exists; otherwise it runs hidden.
            ' Visibility is set again on every read, not only on creation.
            If Not (_oWord Is Nothing) Then
                Try

                    If File.Exists(LogError.DisplayErrorsFileName) Then
                        _oWord.visible = True
                    Else
                        _oWord.visible = False
                    End If
                Catch ex As Exception

                    ' If setting visibility throws, the held instance is taken as unusable and a
                    ' new one is created. This new instance is returned without its visibility
                    ' being set, and a failure here is not caught inside this getter.
                    _oWord = CreateObject("Word.Application")
                End Try
            End If

            Return _oWord

        End Get
        Set(ByVal Value As Object)
            ' Assigns directly. No Word instance is created or checked, so assigning Nothing makes
            ' the next read start a new one.
            _oWord = Value
        End Set
    End Property

    ''' <summary>
    ''' The modules dataset is loaded only while nothing is held. The row is looked up by the key
    ''' "Gallanex.UI.iCustomView_" plus the managed entity's name. Rows.Find gives Nothing when no
    ''' row matches.
    ''' </summary>
    Public ReadOnly Property AvailViewsRow() As ModuleOptions.AvailViewsRow
        Get
            ' The dataset is cached only when loading succeeds. If LoadModulesDataSet gives
            ' Nothing, the load is tried again on the next read.
            If _AvailViewsDataTable Is Nothing Then _AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
            If _AvailViewsDataTable IsNot Nothing Then
                Return _AvailViewsDataTable.Rows.Find("Gallanex.UI.iCustomView_" & EntityManager.ManagedEntity.Name)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Plain storage of the activity list. Nothing here fills or refreshes it.
    ''' </summary>
    Public Property CurrentActivityList() As ActivityList
        Get
            Return _CurrentActivityList
        End Get

        Set(ByVal value As ActivityList)
            _CurrentActivityList = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only. Unlike ListAloneSortCriteria, setting it writes no preference.
    ''' </summary>
    Public Property EntitySortCriteriaExtended() As SortCriteria()
        Get
            Return _EntitySortCriteriaExtended
        End Get

        Set(ByVal value As SortCriteria())
            _EntitySortCriteriaExtended = value
        End Set
    End Property

    Public Property ListAloneSortCriteria() As SortCriteria()
        Get
            Return _ListAloneSortCriteria
        End Get

        Set(ByVal value As SortCriteria())
            ' The field is assigned before SaveSortCriteriaToPreference runs, so the save sees the
            ' new value.
            _ListAloneSortCriteria = value
            ' Each assignment persists at once, including an assignment of Nothing.
            Call SaveSortCriteriaToPreference()
        End Set
    End Property

    ''' <summary>
    ''' Backing store that CurrentHistorySort and CurrentNoteSort also read and write.
    ''' </summary>
    Public Property CustomTableSortCriteria() As SortCriteria()
        Get
            Return _CustomTableSortCriteria
        End Get
        Set(ByVal value As SortCriteria())
            _CustomTableSortCriteria = value
        End Set
    End Property

    Public Property CurrentActivitySort() As SortCriteria()
        Get
            Return _CurrentActivitySort
        End Get
        Set(ByVal value As SortCriteria())
            _CurrentActivitySort = value
        End Set
    End Property


    Public Property CurrentProduct_ServiceSort() As SortCriteria()
        Get
            Return _CurrentProduct_ServiceSort
        End Get
        Set(ByVal value As SortCriteria())
            _CurrentProduct_ServiceSort = value
        End Set
    End Property

    Public Property CurrentHistoryList() As Act.Framework.Histories.HistoryList
        Get
            Return _CurrentHistoryList
        End Get
        Set(ByVal value As Act.Framework.Histories.HistoryList)
            _CurrentHistoryList = value
        End Set
    End Property

    Public Property CurrentEntityListArray() As System.Collections.ArrayList
        Get
            Return _CurrentEntityListArray
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            _CurrentEntityListArray = value
        End Set
    End Property

    ''' <summary>
    ''' Pass-through to CustomTableSortCriteria rather than its own field. Setting a history sort of
    ''' Subject ascending makes CurrentNoteSort and CustomTableSortCriteria return that same array.
    ''' </summary>
    Public Property CurrentHistorySort() As SortCriteria()
        Get
            Return CustomTableSortCriteria
        End Get
        Set(ByVal value As SortCriteria())
            CustomTableSortCriteria = value
        End Set
    End Property

    ''' <summary>
    ''' Shares storage with CurrentHistorySort and CustomTableSortCriteria, so setting any one of
    ''' the three replaces the value the other two return.
    ''' </summary>
    Public Property CurrentNoteSort() As SortCriteria()
        Get
            Return CustomTableSortCriteria
        End Get
        Set(ByVal value As SortCriteria())
            CustomTableSortCriteria = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the SplitScreenModeContact field with no extra logic.
    ''' </summary>
    Public Property SetSplitScreenModeContact() As Boolean
        Get
            Return SplitScreenModeContact
        End Get
        Set(ByVal value As Boolean)
            SplitScreenModeContact = value
        End Set
    End Property

    Public Property SetSplitScreenModeOpportunity() As Boolean
        Get
            Return SplitScreenModeOpportunity
        End Get
        Set(ByVal value As Boolean)
            SplitScreenModeOpportunity = value
        End Set
    End Property

    ''' <summary>
    ''' Always False; no toolbar-panel state is read.
    ''' </summary>
    Public ReadOnly Property ToolbarPanels() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the value last computed by VirtualModeUpdate and does not recompute it.
    ''' </summary>
    Public ReadOnly Property VirtualMode() As Boolean
        Get
            Return _VirtualMode
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the view may run in virtual mode. The checks are ordered and the first one
    ''' that gives an answer wins. The value is returned and is also stored in _VirtualMode.
    ''' </summary>
    Private Function VirtualModeUpdate() As Boolean
        Try
            ' Starts as True, so any path that reaches the end without a disabling rule leaves
            ' virtual mode on.
            _VirtualMode = True
            ' Mail hosts never use virtual mode, whatever the table or tab mode.
            If HostApplicationType = GallanexEnumorators.HostApplicationType.Mail Then
                _VirtualMode = False
                Return False
            End If

            ' Plugin tab mode on the user table turns virtual mode on before the view-mode checks
            ' below. This case is on even in FullEntityView or SmartView.
            If EntityTabMode = GallanexEnumorators.EntityTabMode.Plugin And HostTableName = ACTTableName.ACT_User Then
                _VirtualMode = True
                Return True
            End If

            ' Full entity views and smart views turn virtual mode off for every other table.
            If EntityViewMode = GallanexEnumorators.EntityViewMode.FullEntityView Then
                _VirtualMode = False
                Return False
            End If
            If EntityViewMode = GallanexEnumorators.EntityViewMode.SmartView Then
                _VirtualMode = False
                Return False
            End If

            ' A current query of the Selected type for the host table turns virtual mode off.
            ' Activities decide here on tab mode alone, and histories are always off. No later
            ' check runs for either of them.
            Select Case HostTableName
                Case ACTTableName.ACT_Contact
                    If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SelectedContactQuery Then
                        _VirtualMode = False
                        Return False
                    End If
                Case ACTTableName.ACT_Company
                    If TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is SelectedCompanyQuery Then
                        _VirtualMode = False
                        Return False
                    End If
                Case ACTTableName.ACT_Group
                    If TypeOf HostApplication.ApplicationState.CurrentGroupQuery Is SelectedGroupQuery Then
                        _VirtualMode = False
                        Return False
                    End If
                Case ACTTableName.ACT_Opportunity
                    If TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is SelectedOpportunityQuery Then
                        _VirtualMode = False
                        Return False
                    End If
                Case ACTTableName.ACT_Activity
                    If EntityTabMode = GallanexEnumorators.EntityTabMode.Activity Then
                        _VirtualMode = False
                        Return False
                    Else
                        _VirtualMode = True
                        Return True
                    End If
                Case ACTTableName.ACT_History
                    _VirtualMode = False
                    Return False
            End Select

            ' For contacts, companies, groups and opportunities, every sort field must come from
            ' the host table itself. A single sort field from another table turns virtual mode
            ' off.
            If HostTableName = ACTTableName.ACT_Contact Or HostTableName = ACTTableName.ACT_Company Or HostTableName = ACTTableName.ACT_Group Or HostTableName = ACTTableName.ACT_Opportunity Then
                If EntitySortCriteria IsNot Nothing Then
                    For Each sortcriteria As Act.Shared.Collections.SortCriteria In EntitySortCriteria
                        ' For opportunities, sort fields from the opportunity table or from
                        ' VWT_OPPORTUNITY_ tables are accepted. A field from any other table
                        ' turns virtual mode off.
                        If HostTableName.ToString = "TBL_OPPORTUNITY" Then
                            ' The empty Then branch accepts a field from the opportunity table
                            ' itself.
                            If CType(sortcriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName = HostTableName.ToString Then
                            ElseIf CType(sortcriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.StartsWith("VWT_OPPORTUNITY_") Then
                            Else
                                _VirtualMode = False
                                Return False
                            End If
                        Else
                            ' Descriptors are tested by type in this order. Any descriptor not
                            ' matched by an earlier type test is read as a contact field
                            ' descriptor.
                            If TypeOf sortcriteria.Property Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then
                                If CType(sortcriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName <> HostTableName.ToString Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            ElseIf TypeOf sortcriteria.Property Is Act.Framework.Activities.ActivityFieldDescriptor Then
                                If CType(sortcriteria.Property, Act.Framework.Activities.ActivityFieldDescriptor).TableName <> HostTableName.ToString Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            ElseIf TypeOf sortcriteria.Property Is Act.Framework.Companies.CompanyFieldDescriptor Then
                                If CType(sortcriteria.Property, Act.Framework.Companies.CompanyFieldDescriptor).TableName <> HostTableName.ToString Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            ElseIf TypeOf sortcriteria.Property Is Act.Framework.Groups.GroupFieldDescriptor Then
                                If CType(sortcriteria.Property, Act.Framework.Groups.GroupFieldDescriptor).TableName <> HostTableName.ToString Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            ElseIf TypeOf sortcriteria.Property Is Act.Framework.Opportunities.OpportunityFieldDescriptor Then
                                If CType(sortcriteria.Property, Act.Framework.Opportunities.OpportunityFieldDescriptor).TableName <> HostTableName.ToString Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            ElseIf TypeOf sortcriteria.Property Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then
                                If CType(sortcriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName <> HostTableName.ToString Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            Else
                                If CType(sortcriteria.Property, Act.Framework.Contacts.ContactFieldDescriptor).TableName <> HostTableName.ToString Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            End If
                        End If
                    Next
                End If
                ' A visible filter panel turns virtual mode off for these four tables even when
                ' every sort field passes.
                If uiPanelFilter.Visible Then
                    _VirtualMode = False
                    Return False
                End If
            End If
            ' For notes the sort table name, upper-cased, must equal "CUST_" followed by
            ' EntityName. For example, with EntityName "NOTE", a field from table "cust_note"
            ' passes and a field from "CONTACT" turns virtual mode off.
            If HostTableName = ACTTableName.ACT_Note Or HostTableName = ACTTableName.ACT_Color Or HostTableName = ACTTableName.ACT_History Then
                If EntitySortCriteria IsNot Nothing Then
                    For Each sortcriteria As Act.Shared.Collections.SortCriteria In EntitySortCriteria
                        Select Case HostTableName
                            Case ACTTableName.ACT_Note
                                If CType(sortcriteria.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.ToUpper <> "CUST_" & EntityName Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            Case ACTTableName.ACT_Color
                                If CType(sortcriteria.Property, Act.Framework.Notes.NoteFieldDescriptor).TableName.ToUpper <> "CUST_" & EntityName Then
                                    _VirtualMode = False
                                    Return False
                                End If
                            Case ACTTableName.ACT_History
                                If TypeOf sortcriteria.Property Is Act.Framework.Histories.HistoryFieldDescriptor Then
                                Else
                                    _VirtualMode = False
                                    Return False
                                End If
                        End Select
                    Next
                End If
                If uiPanelFilter.Visible Then
                    _VirtualMode = False
                    Return False
                End If
                ' With the automatic filter row, any visible column that has filter text turns
                ' virtual mode off. Columns whose DataMember starts with the upper-cased display
                ' name and a space are skipped.
                If usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
                    ' GetValue below reads from the grid's current row, so the row position is set
                    ' before the filter cells are read. The user's current row is put back afterwards.
                    Dim savedRow As Integer = usrGridExGeneric.GridEX.Row
                    Try
                        usrGridExGeneric.GridEX.Row = -2
                        For Each gridcell As GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells
                            If gridcell.Column.Visible Then
                                If gridcell.Column.DataMember.StartsWith(EntityDisplayName.ToUpper & " ") Then
                                Else
                                    Dim FilterCriteria As Object
                                    FilterCriteria = usrGridExGeneric.GridEX.GetValue(gridcell.Column)
                                    ' A DBNull cell is treated as an empty string, so a cleared
                                    ' filter cell does not turn virtual mode off.
                                    If FilterCriteria Is System.DBNull.Value Then FilterCriteria = String.Empty
                                    If Not String.IsNullOrEmpty(CType(FilterCriteria, String)) Then
                                        _VirtualMode = False
                                        Return False
                                    End If
                                End If
                            End If
                        Next
                    Finally
                        usrGridExGeneric.GridEX.Row = savedRow
                    End Try
                End If
            End If

            ' Only list tab mode can keep virtual mode on; every other tab mode ends at the Else
            ' branch.
            If EntityTabMode = GallanexEnumorators.EntityTabMode.List Then
                ' Grouping the grid by any column turns virtual mode off. An open pivot or chart
                ' panel does the same.
                If usrGridExGeneric.GridEX.GroupByBoxVisible Then
                    If usrGridExGeneric.GridEX.RootTable.Groups.Count > 0 Then
                        _VirtualMode = False
                        Return False
                    End If
                End If
                If usrPivotGeneric IsNot Nothing Then
                    If Not uiPanelPivot.Closed Then
                        _VirtualMode = False
                        Return False
                    End If
                End If
                If usrChartGeneric IsNot Nothing Then
                    If Not uiPanelChart.Closed Then
                        _VirtualMode = False
                        Return False
                    End If
                End If

                ' Each custom grid with rows keeps virtual mode on only when all of its rows are
                ' selected. For example, 5 rows with 5 selected passes, and 5 rows with 3 selected
                ' turns it off. An empty custom grid is ignored.
                If GridEX_Custom1.RowCount <> 0 Then
                    If Not GridEX_Custom1.RowCount = GridEX_Custom1SelectedCount() Then
                        _VirtualMode = False
                        Return False
                    End If
                End If

                If GridEX_Custom2.RowCount <> 0 Then
                    If Not GridEX_Custom2.RowCount = GridEX_Custom2SelectedCount() Then
                        _VirtualMode = False
                        Return False
                    End If
                End If

            Else
                _VirtualMode = False
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Private storage for an ID list; nothing here fills it.
    ''' </summary>
    Private Property VirtualEntityListID() As List(Of Guid)
        Get
            Return _VirtualEntityListID
        End Get
        Set(ByVal value As List(Of Guid))
            _VirtualEntityListID = value
        End Set
    End Property
    Private Property VirtualEntityList() As List(Of Integer)
        Get
            Return _VirtualEntityList
        End Get
        Set(ByVal value As List(Of Integer))
            _VirtualEntityList = value
        End Set
    End Property

    ''' <summary>
    ''' Row object at the grid's current position, as given by GetRow for that position.
    ''' </summary>
    Public ReadOnly Property RowCurrent() As Janus.Windows.GridEX.GridEXRow
        Get
            Return usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row)
        End Get
    End Property

    ''' <summary>
    ''' Returns the grid's own SelectedItems collection, so its contents follow later selection
    ''' changes.
    ''' </summary>
    Public ReadOnly Property RowsSelected() As Janus.Windows.GridEX.GridEXSelectedItemCollection
        Get
            Return usrGridExGeneric.GridEX.SelectedItems
        End Get
    End Property

    Public ReadOnly Property RowPosition() As Integer
        Get
            Return usrGridExGeneric.GridEX.Row
        End Get
    End Property

    ''' <summary>
    ''' Counts the items in EntityBindingSource, not rows of the grid.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return EntityBindingSource.Count
        End Get
    End Property

    Public ReadOnly Property FilterText() As String
        Get
            ' For history tables a fixed string is returned and the filter panels are not read.
            If HostTableName = ACTTableName.ACT_History Then
                Return "AAAAA"
            End If

            Dim whereString As String = GetWhereStringfromFilterPanels()
            ' Private and Completed clauses are removed or renamed to short words. Each form
            ' ending in " AND " is replaced before its bare form, so no dangling connector is
            ' left.
            whereString = whereString.Replace("([" & EntityName.ToUpper & "].[Private] != 'YES') AND ", "")
            whereString = whereString.Replace("([" & EntityName.ToUpper & "].[Private] != 'YES')", "")

            ' A private-only filter becomes the word PRIVATE followed by the remaining clauses.
            whereString = whereString.Replace("([" & EntityName.ToUpper & "].[Private] = 'YES') AND ", "PRIVATE ")

            whereString = whereString.Replace("([" & EntityName.ToUpper & "].[Completed] != '1') AND ", "")
            ' Handles a Completed clause that ends the string, removing the " AND " before it.
            whereString = whereString.Replace(" AND ([" & EntityName.ToUpper & "].[Completed] != '1')", "")
            whereString = whereString.Replace("([" & EntityName.ToUpper & "].[Completed] != '1')", "")
            ' A completed-only clause becomes "COMPLETED" with two trailing spaces.
            whereString = whereString.Replace("([" & EntityName.ToUpper & "].[Completed] = '1')", "COMPLETED  ")
            ' Strips table prefixes in EntityName's own case. For example, with EntityName
            ' "CONTACT", "([CONTACT].[Private] != 'YES') AND ([CONTACT].[Name] = 'X')" becomes
            ' "([Name] = 'X')".
            whereString = whereString.Replace("[" & EntityName & "].", "")

            Return whereString
        End Get
    End Property

    ''' <summary>
    ''' Returns the oDSEntitySubItems reference itself, so changes made through it affect the view's
    ''' dataset.
    ''' </summary>
    Public Function GetDataSet() As System.Data.DataSet
        Try
            Return oDSEntitySubItems
        Catch ex As Exception
            LogError.Write(ex, "GetDataSet")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Replaces any table of the same name, so a name is never added twice. Returns False for
    ''' Nothing or when an error is logged.
    ''' </summary>
    Public Function AddDataTable(ByVal dt As DataTable) As Boolean
        Try
            If dt Is Nothing Then Return False

            ' The name indexer gives Nothing when no such table exists, so only an existing table
            ' is removed.
            If oDSEntitySubItems.Tables(dt.TableName) IsNot Nothing Then
                oDSEntitySubItems.Tables.Remove(dt.TableName)
            End If
            oDSEntitySubItems.Tables.Add(dt)
            Return True

        Catch ex As Exception
            LogError.Write(ex, "AddDataTable")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' If the file does not exist, the current dataset is kept and returned unchanged. If it
    ''' exists, a new dataset read from the XML replaces it. If reading fails, the current
    ''' dataset is kept and Nothing is returned.
    ''' </summary>
    Public Function SetDataSet(ByVal FileNameandPath As String) As System.Data.DataSet
        Try
            If File.Exists(FileNameandPath) Then
                ' Reading into a separate dataset means a failed ReadXml leaves oDSEntitySubItems
                ' as it was.
                Dim newDataSet As New System.Data.DataSet
                newDataSet.ReadXml(FileNameandPath)
                oDSEntitySubItems = newDataSet
            End If
            Return oDSEntitySubItems
        Catch ex As Exception
            LogError.Write(ex, "SetDataSet")
        End Try
        Return Nothing
    End Function

    Public ReadOnly Property GetGridExControl() As Janus.Windows.GridEX.GridEX
        Get
            Return usrGridExGeneric.GridEX
        End Get
    End Property

    ''' <summary>
    ''' The setter keeps the grid's SearchColumn in step with this field, so search follows the
    ''' chosen column.
    ''' </summary>
    Private Property CurrentGridEXColumn() As Janus.Windows.GridEX.GridEXColumn
        Get
            Return _CurrentGridEXColumn
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEXColumn)
            _CurrentGridEXColumn = value
            usrGridExGeneric.GridEX.SearchColumn = value
        End Set
    End Property

    Public ReadOnly Property GetPreferencesEntity() As Preferences_View
        Get
            Return PreferencesEntity
        End Get
    End Property

    ''' <summary>
    ''' Writes the attribute on the view preferences object; the String return value is never
    ''' assigned.
    ''' </summary>
    Public Function SetPreferencesEntity(ByVal Attribute As String, ByVal Value As String) As String
        PreferencesEntity.SetValue(Attribute, Value)
    End Function

    Public ReadOnly Property GetPreferences() As Preferences_Impact
        Get
            Return Preferences
        End Get
    End Property

    ''' <summary>
    ''' Builds one SortCriteria per grid sort key, taking the field from the column's Tag and
    ''' keeping the direction. For example, keys Name ascending and City descending give a two-item
    ''' array in that order.
    ''' </summary>
    Private Function GetSortCriteriaFromGridEx(ByVal SortKeys() As Janus.Windows.GridEX.GridEXSortKey) As Act.Shared.Collections.SortCriteria()
        Dim sortcriteria As Act.Shared.Collections.SortCriteria()
        Try
            sortcriteria = New SortCriteria(SortKeys.Length - 1) {}

            Dim loop1 As Integer
            Dim tmpSortCriteria As Act.Shared.Collections.SortCriteria
            loop1 = 0
            If SortKeys IsNot Nothing Then
                For Each sortkey As Janus.Windows.GridEX.GridEXSortKey In SortKeys
                    If sortkey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                        tmpSortCriteria = New SortCriteria(sortkey.Column.Tag, ComponentModel.ListSortDirection.Ascending)
                    Else
                        tmpSortCriteria = New SortCriteria(sortkey.Column.Tag, ComponentModel.ListSortDirection.Descending)
                    End If
                    sortcriteria(loop1) = tmpSortCriteria
                    loop1 = loop1 + 1
                Next

            End If
            ' An empty first slot turns the result into Nothing, so callers get Nothing instead of
            ' an array of empty entries.
            If sortcriteria IsNot Nothing Then
                If sortcriteria(0) Is Nothing Then
                    sortcriteria = Nothing
                End If
            End If
            Return sortcriteria

        Catch ex As Exception
            LogError.Write(ex, "SortCriteriaACT")
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Single-key form. A column with no Tag leaves the only slot empty, so the result is Nothing.
    ''' </summary>
    Private Function GetSortCriteriaFromGridEx(ByVal SortKey As Janus.Windows.GridEX.GridEXSortKey) As Act.Shared.Collections.SortCriteria()
        Dim sortcriteria As Act.Shared.Collections.SortCriteria()
        Try
            sortcriteria = New SortCriteria(0) {}

            Dim loop1 As Integer
            Dim tmpSortCriteria As Act.Shared.Collections.SortCriteria
            loop1 = 0
            If SortKey.Column.Tag IsNot Nothing Then
                ' Any sort order other than Ascending is mapped to Descending.
                If SortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                    tmpSortCriteria = New SortCriteria(SortKey.Column.Tag, ComponentModel.ListSortDirection.Ascending)
                Else
                    tmpSortCriteria = New SortCriteria(SortKey.Column.Tag, ComponentModel.ListSortDirection.Descending)
                End If
                sortcriteria(loop1) = tmpSortCriteria
                loop1 = loop1 + 1
            End If
            If sortcriteria IsNot Nothing Then
                If sortcriteria(0) Is Nothing Then
                    sortcriteria = Nothing
                End If
            End If
            Return sortcriteria

        Catch ex As Exception
            LogError.Write(ex, "SortCriteriaACT")
        End Try
        Return Nothing
    End Function

End Class
