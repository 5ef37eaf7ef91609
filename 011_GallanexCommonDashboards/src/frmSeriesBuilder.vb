' Dialog that lets the user pick a source for a chart series and then tick which of its values to
' include. The list box offers USERS plus the visible text columns of a caller-supplied grid.
' USERS loads the host's users into the caller's Rules table through LoadXMLFile_AvailUsers and
' BindAvailUsers; any other choice fills the grid from a pick list or from a distinct-value SQL
' query. All choices live in the shared AryUsers list. LoadingRow copies each entry's Enabled flag
' into its row checkbox, and CellValueChanged and the context-menu commands write it back.
' GetSeries and SelectedSeries let the caller read the result.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Janus.Windows.FilterEditor
Imports Act.Framework.Contacts
Imports System.IO
Imports Janus.Windows.UI
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Act.Shared.Licensing
''' <summary>
''' Reads and writes the caller's DataSet, so edits to its Rules table are visible to the caller.
''' </summary>
Public Class frmSeriesBuilder
    Inherits Classes.CustomControls.FormGallanex

    Private HostFramework As ActFramework
    ''' <summary>
    ''' Caller's DataSet, which must contain a "Rules" table with Column2, Key and isEnabled
    ''' columns. LoadXMLFile_AvailUsers clears and refills it in place.
    ''' </summary>
    Private oDSUsers As DataSet = Nothing
    ''' <summary>
    ''' Entity name whose upper-case form picks the pick-list lookup in
    ''' lstSeriesName_SelectedIndexChanged. It is not the file path that LoadXMLFile_AvailUsers
    ''' receives under the same parameter name.
    ''' </summary>
    Private TableName As String
    ''' <summary>
    ''' Caller's grid; its visible columns become the series choices in PopulateDropDowns.
    ''' </summary>
    Private GridEX As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Items bound to GridEX_AvailUsers, each cast to myGridEXFormatCondition. Every rebind
    ''' replaces the list with a new instance, so references held from an earlier list become stale.
    ''' </summary>
    Private AryUsers As ArrayList
    ''' <summary>
    ''' Template from which each team entry in the right-click menu is cloned.
    ''' </summary>
    Friend WithEvents BaseTeamCommand As New Janus.Windows.UI.CommandBars.UICommand

    ''' <summary>
    ''' Builds a new Rules DataSet with one row per current entry, in the same sorted order. The
    ''' entry's Key goes into both Column2 and Key, and its Enabled flag goes into isEnabled.
    ''' </summary>
    Friend ReadOnly Property GetSeries() As DataSet
        Get
            ' populate oRulesDS with the user selections
            Dim oRulesDS As New Rules
            For Each oColumn As Object In AryUsers
                Dim oRow As DataRow = oRulesDS.Tables("Rules").NewRow
                oRow("Column2") = CType(oColumn, GridExFunctions.myGridEXFormatCondition).Key
                oRow("isEnabled") = CType(oColumn, GridExFunctions.myGridEXFormatCondition).Enabled
                oRow("Key") = CType(oColumn, GridExFunctions.myGridEXFormatCondition).Key
                oRulesDS.Tables("Rules").Rows.Add(oRow)
            Next
            Return oRulesDS
        End Get
    End Property
    Friend ReadOnly Property SelectedSeries() As String
        Get
            ' With nothing selected, the series defaults to USERS.
            If lstSeriesName.SelectedItem Is Nothing Then
                Return "USERS"
            Else
                Dim retValue As String = CType(lstSeriesName.SelectedItem, ObjectNamed).Name
                ' Normalises case, so an item named "Users" is still reported as "USERS".
                If CType(lstSeriesName.SelectedItem, ObjectNamed).Name.ToUpper = "USERS" Then
                    Return "USERS"
                End If
                Return retValue
            End If
        End Get
    End Property


    Public Sub New(ByVal HostFramework As ActFramework, ByVal oDSUsers As DataSet, ByVal TableName As String, ByVal GridEX As Janus.Windows.GridEX.GridEX)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(Me.GridEX_AvailUsers)


        ' These fields must be set before PopulateDropDowns and BindAvailUsers run, because both
        ' read them.
        Me.HostFramework = HostFramework
        Me.oDSUsers = oDSUsers
        Me.TableName = TableName
        Me.GridEX = GridEX

        Try
            PopulateDropDowns()
            BindAvailUsers()
            ' If this changes the index, the SelectedIndexChanged handler calls BindAvailUsers a
            ' second time.
            cboDateUseTypes.SelectedIndex = 0
            ' ListBox matches this new object against existing items with Equals. It therefore
            ' selects the USERS entry only if ObjectNamed compares by value.
            lstSeriesName.SelectedItem = New ObjectNamed(ScaleType.Qualitative, "USERS")
        Catch ex As Exception
            LogError.Write(ex, "frmSeriesBuilder:BindAvailUsers")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the series list with USERS plus one entry per visible column of the source grid.
    ''' Hidden columns are never offered.
    ''' </summary>
    Private Sub PopulateDropDowns()
        Try
            Me.lstSeriesName.Items.Clear()
            Me.lstSeriesName.DisplayMember = "Name"
            Me.lstSeriesName.Items.Add(New ObjectNamed(ScaleType.Qualitative, "USERS"))
            For Each gcolumn As GridEXColumn In Me.GridEX.RootTable.Columns
                If gcolumn.Visible Then
                    ' Visual Basic Select Case does not fall through, so the empty cases add
                    ' nothing. Only Char and String columns become qualitative entries.
                    Select Case gcolumn.DataTypeCode
                        Case Global.System.TypeCode.Boolean
                        Case Global.System.TypeCode.Byte
                        Case Global.System.TypeCode.Char
                            Me.lstSeriesName.Items.Add(New ObjectNamed(ScaleType.Qualitative, gcolumn.DataMember))
                        Case Global.System.TypeCode.DateTime
                        Case Global.System.TypeCode.Decimal
                        Case Global.System.TypeCode.Double
                        Case Global.System.TypeCode.Empty
                        Case Global.System.TypeCode.Int16
                        Case Global.System.TypeCode.Int32
                        Case Global.System.TypeCode.Int64
                        Case Global.System.TypeCode.Object
                        Case Global.System.TypeCode.SByte
                        Case Global.System.TypeCode.Single
                        Case Global.System.TypeCode.String
                            Me.lstSeriesName.Items.Add(New ObjectNamed(ScaleType.Qualitative, gcolumn.DataMember))
                        Case Global.System.TypeCode.UInt16
                        Case Global.System.TypeCode.UInt32
                        Case Global.System.TypeCode.UInt64
                        ' Among TypeCode values, only DBNull is not listed above, so this branch
                        ' is reached only for DBNull columns.
                        Case Else
                            Me.lstSeriesName.Items.Add(New ObjectNamed(gcolumn.DataTypeCode, gcolumn.DataMember))
                    End Select
                End If
            Next
            ' Sorting is applied after all items are added, so USERS is ordered alphabetically
            ' with the column names rather than kept first.
            Me.lstSeriesName.Sorted = True

        Catch ex As Exception
            LogError.Write(ex, "frmSeriesBuilder:PopulateDropDowns")
        End Try
    End Sub

    Private Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_AvailUsers.MouseDown


        Try
            ' Only right clicks outside the filter row and column headers open the selection menu.
            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                Dim oGridArea As Janus.Windows.GridEX.GridArea = Me.GridEX_AvailUsers.HitTest(e.X, e.Y)

                If oGridArea = GridArea.FilterRow Then

                ElseIf oGridArea = GridArea.ColumnHeader Then

                Else
                    ' Teams are not offered on the desktop tier; on other tiers the submenu is
                    ' disabled when no teams exist.
                    If HostFramework.LicenseManager.ProductTier = ProductTier.ActV8Desktop Then
                        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                    Else
                        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.True
                        If HostFramework.Teams.Teams.Length = 0 Then
                            mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        Else
                            mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            ' Cleared before rebuilding so repeated right clicks do not stack
                            ' duplicate team entries.
                            mnuSelectTeams.Commands.Clear()
                            For Each oTeam As Act.Framework.Teams.Team In HostFramework.Teams.Teams

                                Dim moreTM As New Janus.Windows.UI.CommandBars.UICommand(Me.BaseTeamCommand)
                                moreTM.Text = oTeam.Name
                                moreTM.TagString = oTeam.Description
                                ' The team ID stored here is what BaseTeamsCommand_Click reads
                                ' back from the clicked command.
                                moreTM.Tag = oTeam.ID
                                mnuSelectTeams.Commands.Add(moreTM)
                                AddHandler moreTM.Click, AddressOf BaseTeamsCommand_Click
                            Next
                        End If
                    End If
                    mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    ' Each menu command is tagged with the name of the grid it targets.
                    mnuSelectAll.Tag = "GridEX_AvailUsers"
                    mnuSelectNone.Tag = "GridEX_AvailUsers"
                    mnuSelectorRefresh.Tag = "GridEX_AvailUsers"
                    UiContextMenu1.Show(Me)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_MouseUp")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the current selection with the clicked team's roster. Every entry is first
    ''' unticked, then each roster user whose ID string equals an entry Key is ticked again. For
    ''' example, a roster of two users ticks at most two entries.
    ''' </summary>
    Private Sub BaseTeamsCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        'get the menu execution selections
        Try
            ' On the desktop tier this skips straight to the grid reload.
            If HostFramework.LicenseManager.ProductTier <> ProductTier.ActV8Desktop Then

                'reset all rules to false; they are turned back on
                'based on the team roster
                For Each oDRuleRw As DataRow In oDSUsers.Tables("Rules").Rows
                    ' Also clears isEnabled in the caller's Rules table. Roster members are
                    ' re-ticked only in AryUsers, not in this table.
                    oDRuleRw("isEnabled") = "FALSE"
                Next
                For Each oColumn0 As Object In Me.AryUsers
                    CType(oColumn0, GridExFunctions.myGridEXFormatCondition).Enabled = False
                Next
                ' sender.tag is resolved late-bound, which works only with Option Strict off. It
                ' holds the team ID stored when the menu was built.
                Dim Users = HostFramework.Teams.GetTeam(sender.tag).Roster
                For Each User As Act.Framework.Users.User In Users
                    For Each oColumn1 As Object In Me.AryUsers
                        If CType(oColumn1, GridExFunctions.myGridEXFormatCondition).Key = User.ID.ToString Then
                            CType(oColumn1, GridExFunctions.myGridEXFormatCondition).Enabled = True
                            Exit For
                        End If
                    Next
                Next
            End If
            ' Refetch re-runs LoadingRow for each row, so the checkboxes pick up the changed
            ' Enabled flags.
            GridEX_AvailUsers.Refetch()
            GridEX_AvailUsers.Refresh()
        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Ticks every entry, then reloads the grid rows so the checkboxes match.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectAll.Click
        Try
            For Each Col As Object In AryUsers
                CType(Col, GridExFunctions.myGridEXFormatCondition).Enabled = True
            Next
            GridEX_AvailUsers.Refetch()
            GridEX_AvailUsers.Refresh()
        Catch ex As Exception
            LogError.Write(ex, "mnuSelectAll_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Unticks every entry, then reloads the grid rows so the checkboxes match.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Try
            For Each Col As Object In AryUsers
                CType(Col, GridExFunctions.myGridEXFormatCondition).Enabled = False
            Next
            GridEX_AvailUsers.Refetch()
            GridEX_AvailUsers.Refresh()
        Catch ex As Exception
            LogError.Write(ex, "mnuSelectNone_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Copies a checkbox change back to the matching entry, found by Key. With duplicate keys, only
    ''' the first match is updated.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_AvailUsers.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim IsSelected As Boolean = False
                IsSelected = GridEX_AvailUsers.GetRow.IsChecked

                Dim theKey As String = CType(GridEX_AvailUsers.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString
                For Each column As Object In Me.AryUsers
                    If CType(column, GridExFunctions.myGridEXFormatCondition).Key = theKey Then
                        CType(column, GridExFunctions.myGridEXFormatCondition).Enabled = IsSelected
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                ' Enabled is the source of truth, and each row's checkbox is set from it whenever
                ' the row loads.
                e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the caller's Rules table from the user source, then binds one entry per row,
    ''' sorted by Key. When the second date-use option (index 1) is selected, only rows whose Key
    ''' resolves to an active user are kept.
    ''' </summary>
    Private Sub BindAvailUsers()
        Try
            LoadXMLFile_AvailUsers("\_blankAvaulUsers.xml", oDSUsers)
            'bind the column named by the Key property
            AryUsers = New ArrayList
            For Each row As DataRow In oDSUsers.Tables("Rules").Rows

                If cboDateUseTypes.SelectedIndex = 1 Then
                    ' New Guid throws FormatException on a Key that is not a GUID. The outer Catch
                    ' then logs it and the grid keeps its previous binding.
                    Dim oUser As Act.Framework.Users.User = Me.HostFramework.Users.GetUser(New Guid(row("Key").ToString))
                    If oUser IsNot Nothing AndAlso oUser.Status = Act.Framework.Users.Status.Active Then
                        AryUsers.Add(GridExFunctions.GridExBase(GridEX_AvailUsers, row, 0, "Column2", New Guid))
                    End If

                Else
                    AryUsers.Add(GridExFunctions.GridExBase(GridEX_AvailUsers, row, 0, "Column2", New Guid))
                End If

            Next
            ' Sorting by Key gives a stable order for the grid and for GetSeries.
            Arrays.SortObjectCol(AryUsers, 0, AryUsers.Count - 1, "Key")
            Me.GridEX_AvailUsers.SetDataBinding(AryUsers, "")
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUsers")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the Rules rows from an optional XML file, then merges in the host's available
    ''' users. Each user matched by Column2 gets its Key refreshed. Each unmatched user is appended,
    ''' ticked only if the name equals the current user's display name. Rows whose Column2 matches
    ''' no available user are then removed.
    ''' </summary>
    Private Sub LoadXMLFile_AvailUsers(ByVal TableName As String, ByVal ds As DataSet)

        Try
            ' ds.Tables("Rules") should have the rows
            ds.Tables("Rules").Rows.Clear()

            If File.Exists(TableName) Then
                Try
                    ' An unreadable file is ignored, leaving whatever rows were read before the
                    ' error.
                    ds.ReadXml(TableName)
                Catch ex As Exception
                    'Ignore file load errors
                End Try
            End If
            ' When not logged on, the rows read from the file are kept as they are, without
            ' merging or pruning.
            If HostFramework.IsLoggedOn = False Then
                Return
            End If
            Dim Found As Boolean = False
            For Each GroupUserObj As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers

                Found = False
                For Each oDataRow As DataRow In ds.Tables(0).Rows
                    If oDataRow.Item("Column2").ToString() = GroupUserObj.Name Then
                        oDataRow.Item("Key") = GroupUserObj.ContactId
                        ' Accepting changes marks the updated row as unchanged, so only newly
                        ' added rows stay in the Added state.
                        oDataRow.AcceptChanges()
                        Found = True
                        Exit For
                    End If
                Next
                If Not Found Then
                    Dim oDataRow As DataRow = ds.Tables("Rules").NewRow()
                    oDataRow.Item("Column2") = GroupUserObj.Name
                    oDataRow("isEnabled") = HostFramework.CurrentUser.DisplayName = GroupUserObj.Name
                    oDataRow.Item("Key") = GroupUserObj.ContactId
                    ds.Tables("Rules").Rows.Add(oDataRow)

                End If

            Next

            'This accounts for those users where the user has been
            'deleted.
            Dim aryToDelete As New ArrayList
            ' Rows to drop are collected first and removed afterwards, because removing them
            ' inside this index loop would shift the indexes and skip rows.
            For intIndex As Integer = 0 To ds.Tables(0).Rows.Count - 1 Step 1
                Found = False
                Dim oDataRow As DataRow
                oDataRow = ds.Tables(0).Rows(intIndex)
                For Each GroupUserObj As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                    If oDataRow.Item("Column2").ToString() = GroupUserObj.Name Then
                        Found = True
                        Exit For
                    End If
                Next
                If Not Found Then
                    aryToDelete.Add(ds.Tables(0).Rows(intIndex))
                End If
            Next
            For Each oDelRow As DataRow In aryToDelete
                ds.Tables(0).Rows.Remove(oDelRow)
            Next
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_Users")
        End Try
    End Sub
    ''' <summary>
    ''' Counts entries whose Enabled flag is set, returning 0 if enumeration fails.
    ''' </summary>
    Private Function GridEX_SelectedCount() As Integer
        Try
            Dim SelectedCount As Integer = 0
            For Each col As Object In AryUsers

                If CType(col, GridExFunctions.myGridEXFormatCondition).Enabled Then
                    SelectedCount = SelectedCount + 1
                End If
            Next
            Return SelectedCount

        Catch ex As Exception
            LogError.Write(ex, "GridEX_SelectedCount")
            Return 0

        End Try
    End Function


    ''' <summary>
    ''' Rebuilds the user list so the active-only filter of index 1 is applied or lifted.
    ''' </summary>
    Private Sub cboDateUseTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDateUseTypes.SelectedIndexChanged
        BindAvailUsers()
    End Sub

    ''' <summary>
    ''' Reloads the value list for the chosen series. USERS reloads users; any other choice becomes
    ''' unticked entries drawn from the field's pick list or, failing that, from the data itself. If
    ''' nothing is selected, the cast to ObjectNamed yields Nothing, and reading Name throws, which
    ''' is caught and logged.
    ''' </summary>
    Private Sub lstSeriesName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSeriesName.SelectedIndexChanged
        Try
            Me.GridEX_AvailUsers.SetDataBinding(AryUsers, "")
            Dim s3 As String = CType(lstSeriesName.SelectedItem, ObjectNamed).Name

            If CType(lstSeriesName.SelectedItem, ObjectNamed).Name.ToUpper = "USERS" Then
                BindAvailUsers()
                Return
            End If

            Dim MainNetstartProfile = s3.ToString
            Dim MainNetstartProfiles = s3.ToString
            ' The name is split at its first space into table and column. For example, "Contact
            ' City" gives table "Contact" and column "City". A name without a space is used for
            ' both.
            If s3.ToString.IndexOf(" ") <> -1 Then
                MainNetstartProfile = s3.ToString.Substring(0, s3.ToString.IndexOf(" "))
                MainNetstartProfiles = s3.ToString.Substring(s3.ToString.IndexOf(" ") + 1)
            End If

            Dim oPickList As Act.Framework.PickLists.PickList = Nothing
            ' ACTIVITY, PRODUCTS, HISTORY and NOTE leave oPickList empty, so those entities always
            ' use the SQL query below.
            Select Case Me.TableName.ToUpper
                Case "ACTIVITY"
                Case "CONTACT"
                    Dim oField As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(s3.ToUpper, Me.HostFramework)
                    If oField IsNot Nothing Then
                        oPickList = Me.HostFramework.PickLists.GetPickList(oField)
                    End If
                Case "COMPANY"
                    Dim oField As Act.Framework.Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(s3.ToUpper, Me.HostFramework)
                    If oField IsNot Nothing Then
                        oPickList = Me.HostFramework.PickLists.GetPickList(oField)
                    End If
                Case "GROUP"
                    Dim oField As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(s3.ToUpper, Me.HostFramework)
                    If oField IsNot Nothing Then
                        oPickList = Me.HostFramework.PickLists.GetPickList(oField)
                    End If
                Case "PRODUCTS"
                Case "HISTORY"
                Case "NOTE"
                Case "OPPORTUNITY"
                    Dim oField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, s3.ToUpper)
                    If oField IsNot Nothing Then
                        oPickList = Me.HostFramework.PickLists.GetPickList(oField)
                    End If
                ' Any other table name is looked up as a custom entity; if no manager is found,
                ' the SQL query is used instead.
                Case Else
                    'Presuming a custom entity
                    Dim oCustomEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                    oCustomEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Me.TableName.ToUpper)
                    If oCustomEntityManager IsNot Nothing Then
                        Dim oField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(s3.ToUpper, oCustomEntityManager)
                        If oField IsNot Nothing Then
                            oPickList = Me.HostFramework.PickLists.GetPickList(oField)
                        End If
                    End If
            End Select


            AryUsers = New ArrayList

            'clear the available Users list and reload with picklist items
            If oPickList IsNot Nothing Then
                For Each oItem As Act.Framework.PickLists.PickListItem In oPickList.Items
                    Dim oColumn As New GridExFunctions.myGridEXFormatCondition(Color.White)
                    oColumn.Enabled = False
                    oColumn.Key = oItem.Value.ToString
                    AryUsers.Add(oColumn)
                Next
                Gallanex.Common.Utilities.Arrays.SortObjectCol(AryUsers, 0, AryUsers.Count - 1, "Key")
            Else
                ' Doubling "]" keeps a name inside its brackets. For example, "a]b" becomes
                ' "[a]]b]".
                Dim sqlColumn As String = MainNetstartProfiles.Replace("]", "]]")
                Dim sqlTable As String = MainNetstartProfile.Replace("]", "]]")
                Dim StringSQL As String = String.Empty
                ' Returns at most 100 distinct non-null values of the column, in sorted order.
                StringSQL = "SELECT TOP 100 [" + sqlColumn + "]" + " FROM (SELECT DISTINCT [" + sqlColumn + "]" + " FROM [" + sqlTable + "]" + " WHERE ([" + sqlColumn + "]" + " IS NOT NULL )" + " ORDER BY [" + sqlColumn + "]) derivedtbl_1 "
                Dim ds As DataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.SQL, StringSQL)
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' Empty values are skipped, so blank strings never become entries.
                    If dr(0).ToString <> String.Empty Then
                        Dim oColumn As New GridExFunctions.myGridEXFormatCondition(Color.White)
                        oColumn.Enabled = False
                        oColumn.Key = dr(0).ToString
                        AryUsers.Add(oColumn)
                    End If
                Next
            End If
            ' Binding must follow the rebuild, because AryUsers now refers to a new list that the
            ' grid does not yet show.
            GridEX_AvailUsers.SetDataBinding(AryUsers, "")
            Me.GridEX_AvailUsers.Refresh()
            Me.GridEX_AvailUsers.Refetch()
        Catch ex As Exception
            LogError.Write(ex, "cboSeriesName_SelectedIndexChanged")
        End Try
    End Sub

End Class
