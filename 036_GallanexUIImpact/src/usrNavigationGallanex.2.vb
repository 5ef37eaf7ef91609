' Handles events for two Janus grids: a favorites/lookups grid and a rules grid that lists saved
' lookups and contact lists with an enable checkbox. The rules grid is bound to an ArrayList that
' LookupsTablesBind builds from three DataSets, each with a "Rules" table: Act workgroup queries
' ("LOOKUP-!"), local lookups ("LOOKUP") and contact lists (any other FilterType). Checking a row
' writes isEnabled back into the matching DataSet and refreshes the contact list. Double-clicking
' a row opens its saved criteria. LookupsTablesSave writes the DataSets to XML.
Imports System.IO
Imports Act.UI.Core
Imports Gallanex.Common.GridEx
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities

Partial Public Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl

#Region "PropertyGridEx Lookups Section"

    ''' <summary>
    ''' Maps LookupType, ignoring case, to image 0, 1 or 2 for contact, company or group; any other
    ''' type leaves the icon cell as it is.
    ''' </summary>
    Private Sub GridEX_Favorites_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Favorites.FormattingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Select Case CStr(e.Row.Cells("LookupType").Value).ToUpper
                Case "CONTACT"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 0
                Case "COMPANY"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 1
                Case "GROUP"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 2
            End Select

            ' Only the date parts are compared, so the time of day does not count: a lookup made
            ' yesterday at 23:59 and viewed today at 00:01 gives 1, shown as "Yesterday". A lookup
            ' three days old shows "3 days ago ". Both fixed labels are padded to ten characters.
            Dim d As Long = DateDiff(DateInterval.Day, CDate(e.Row.Cells("LookupDate").Value).Date, Now.Date)
            Select Case d
                Case 0
                    e.Row.Cells("DisplayDate").Text = "Today     "
                Case 1
                    e.Row.Cells("DisplayDate").Text = "Yesterday "
                Case Else
                    e.Row.Cells("DisplayDate").Text = DateDiff(DateInterval.Day, CDate(e.Row.Cells("LookupDate").Value).Date, Now.Date).ToString & " days ago "
            End Select

        End If
    End Sub

    ''' <summary>
    ''' DisplayDate and DisplayTime hold display text, so sorting on them is replaced by a sort on
    ''' LookupDate. The direction is kept in SrtOrder and flips on each such click. After the swap
    ''' the first key is LookupDate, so the change this makes does not match the test again. Errors,
    ''' such as an empty SortKeys collection, are ignored.
    ''' </summary>
    Public Sub GridEX_Lookups_SortKeysChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_Lookups.SortKeysChanged
        Try
            If GridEX_Lookups.RootTable.SortKeys(0).Column.DataMember = "DisplayDate" Or GridEX_Lookups.RootTable.SortKeys(0).Column.DataMember = "DisplayTime" Then
                If SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                    SrtOrder = Janus.Windows.GridEX.SortOrder.Descending
                Else
                    SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending
                End If
                'Clear the SortKeys
                GridEX_Lookups.RootTable.SortKeys.Clear()
                GridEX_Lookups.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(GridEX_Lookups.RootTable.Columns("LookupDate"), SrtOrder))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works on the grid's current row. Each lookup case reads its criteria from a .qry file named
    ''' after the row's Key. The Using block closes the file before the advanced query dialog opens.
    ''' FileMode.Open throws if the file is missing, and nothing here catches that.
    ''' </summary>
    Private Sub EditCriteria()
        Dim sFilterKey As String = GridEX_FilesDataRules.GetRow.DataRow.Key
        Dim afsQryFile As FileStream

        Select Case GridEX_FilesDataRules.GetRow.DataRow.FilterType.ToString.ToUpper

            Case "LOOKUP"
                ' Local lookups are read from AppLookupFolder, so that path must end with a
                ' separator.
                afsQryFile = New FileStream(AppLookupFolder + sFilterKey + ".qry", FileMode.Open)
                Dim CriteriaList As Act.Framework.Lookups.Criteria()
                Using afsQryFile
                    CriteriaList = HostApplication.ActFramework.Lookups.LoadLookupCriteria(afsQryFile)
                End Using
                HostApplication.UILookupManager.ShowAdvancedQuery(CriteriaList)

            Case "LOOKUP-!"
                ' Act workgroup queries are read from the workgroup's Queries subfolder.
                afsQryFile = New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries" & "\" & sFilterKey & ".qry", FileMode.Open)
                Dim CriteriaList As Act.Framework.Lookups.Criteria()
                Using afsQryFile
                    CriteriaList = HostApplication.ActFramework.Lookups.LoadLookupCriteria(afsQryFile)
                End Using
                HostApplication.UILookupManager.ShowAdvancedQuery(CriteriaList)

            Case Else
                Dim sMsgList As String = "Lists can not be edited."
                System.Windows.Forms.MessageBox.Show(sMsgList, Me.AssemblyInfo.Description, MessageBoxButtons.OK)

        End Select

    End Sub

#End Region

#Region "GridEX - FilesDataRules Section"

    Private Sub GridEX_FilesDataRules_DoubleClick(sender As Object, e As EventArgs) Handles GridEX_FilesDataRules.DoubleClick
        EditCriteria()
    End Sub

    ''' <summary>
    ''' Runs only for the selector (checkbox) column. The FilterType picks which DataSet gets the
    ''' new state. Rows with a null Key are skipped, and only the first row whose Key matches is
    ''' updated.
    ''' </summary>
    Private Sub GridEX_FilesDataRules_CellValueChanged(sender As Object, e As ColumnActionEventArgs) Handles GridEX_FilesDataRules.CellValueChanged
        If e.Column.ActAsSelector Then
            ' Get the new value. 
            Dim Ischecked As Boolean = False
            Ischecked = Me.GridEX_FilesDataRules.GetRow().IsChecked

            Dim FinfKey As String = GridEX_FilesDataRules.GetRow.DataRow.Key

            'Toggle the cache 'Enabled' flag 
            Select Case GridEX_FilesDataRules.GetRow.DataRow.FilterType.ToString.ToUpper
                Case "LOOKUP"
                    For Each dr As DataRow In oDSFilesCLPLookups.Tables("Rules").Rows
                        If dr.Item("Key") IsNot DBNull.Value AndAlso dr.Item("Key") = FinfKey Then
                            dr.Item("isEnabled") = Ischecked
                            Exit For
                        End If
                    Next

                Case "LOOKUP-!"
                    For Each dr As DataRow In oDSFilesACTLookups.Tables("Rules").Rows
                        If dr.Item("Key") IsNot DBNull.Value AndAlso dr.Item("Key") = FinfKey Then
                            dr.Item("isEnabled") = Ischecked
                            Exit For
                        End If
                    Next

                Case Else
                    For Each dr As DataRow In oDSFilesLookupLists.Tables("Rules").Rows
                        If dr.Item("Key") IsNot DBNull.Value AndAlso dr.Item("Key") = FinfKey Then
                            dr.Item("isEnabled") = Ischecked
                            Exit For
                        End If
                    Next
            End Select

            'Reload the GridEX
            Dim RowIdx As Integer = Me.GridEX_FilesDataRules.Row
            ' RefreshContactList rebuilds the grid, so the current row and the first visible row
            ' are saved first. Restoring them afterwards keeps the view in place.
            Dim FstRowIdx As Integer = Me.GridEX_FilesDataRules.FirstRow

            RefreshContactList()

            Me.GridEX_FilesDataRules.FirstRow = FstRowIdx
            Me.GridEX_FilesDataRules.Row = RowIdx

            HostApplication.UIContactManager.ShowListView()
        End If


    End Sub

    Private Sub GridEX_FilesDataRules_dblClick(sender As Object, e As EventArgs)
        EditCriteria()
    End Sub

    ''' <summary>
    ''' The cast requires every bound item to be a myGridEXFormatCondition, and its Enabled flag
    ''' sets the checkbox.
    ''' </summary>
    Private Sub GridEX_FilesDataRules_LoadingRow(sender As Object, e As RowLoadEventArgs) Handles GridEX_FilesDataRules.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
        End If
    End Sub

#End Region

    ''' <summary>
    ''' A DataSet is written only when its Rules table has rows, so an empty table never overwrites
    ''' an existing file. Access-denied errors are ignored; other errors are logged.
    ''' </summary>
    Private Sub LookupsTablesSave()
        Try
            If Not oDSFilesACTLookups.Tables("Rules").Rows.Count = 0 Then
                ' The Queries folder name is added straight onto the workgroup path, with no
                ' separator between them.
                oDSFilesACTLookups.WriteXml(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "Queries\" & "QueriesRules.xml")
            End If

            If Not oDSFilesCLPLookups.Tables("Rules").Rows.Count = 0 Then
                oDSFilesCLPLookups.WriteXml(Me.xmlFileNameLookupRules)
            End If

            If Not oDSFilesLookupLists.Tables("Rules").Rows.Count = 0 Then
                oDSFilesLookupLists.WriteXml(Me.xmlFileNameContactListsRules)
            End If

        Catch ex As UnauthorizedAccessException

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LookupsTablesSave")
        End Try

    End Sub

    ''' <summary>
    ''' Any error from BindLookupsAct is swallowed, and binding goes on with whatever the DataSets
    ''' already hold.
    ''' </summary>
    Public Sub LookupsTablesBind()

        Dim drwF, drwC, drwL As DataRow

        Try
            Call BindLookupsAct()
        Catch ex As Exception
        End Try


        Try
        Catch ex As Exception
        End Try


        Try
        Catch ex As Exception
        End Try

        ' A new list is built on every call. Rows are added in a fixed order: Act queries, then
        ' local lookups, then lists. The sort by Key then sets the order the grid shows.
        AryFilesLookupRules = New ArrayList

        For Each drwF In Me.oDSFilesACTLookups.Tables("Rules").Rows
            AryFilesLookupRules.Add(GridExBaseCon(GridEX_FilesDataRules, drwF, 0))
        Next

        For Each drwC In Me.oDSFilesCLPLookups.Tables("Rules").Rows
            AryFilesLookupRules.Add(GridExBaseCon(GridEX_FilesDataRules, drwC, 0))
        Next

        For Each drwL In Me.oDSFilesLookupLists.Tables("Rules").Rows
            AryFilesLookupRules.Add(GridExBaseCon(GridEX_FilesDataRules, drwL, 0))
        Next


        ' The sort covers the whole list, from index 0 to Count - 1.
        Call SortObjectCol(AryFilesLookupRules, 0, AryFilesLookupRules.Count - 1, "Key")
        GridEX_FilesDataRules.SetDataBinding(AryFilesLookupRules, "")
    End Sub

End Class
