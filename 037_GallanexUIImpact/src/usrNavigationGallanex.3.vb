' Drives three Janus GridEX grids in a navigation user control. The lookups and favorites grids
' get a type icon and a relative-age label on each row. The rules grid lists saved lookups and
' contact lists, which the user can tick on or off, or double-click to edit. LookupsTablesBind
' merges the rule rows of three DataSets into one ArrayList, sorts it by Key and binds it to the
' rules grid. Ticking a rule writes isEnabled back into the matching DataSet row and refreshes the
' contact list, and LookupsTablesSave writes each non-empty DataSet back to its XML file.
#Region "Imports statements"

Imports System.IO
Imports System.Text.RegularExpressions
Imports Act.Framework
Imports Act.UI
Imports Gallanex.common.toolKit
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Impact
Imports Gallanex.Impact.CriteriaControl
Imports Janus.Windows.GridEX
Imports System.Drawing


#End Region

Partial Public Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl

#Region "EVENT HANDLERS: Lookups Grid: Properties / Methods"
    ''' <summary>
    ''' Record rows only: icon index 0, 1 or 2 is chosen from LookupType after upper-casing, so
    ''' "contact" and "Contact" both get icon 0. Any other type leaves the icon cell as it was. The
    ''' cell must hold a string for ToUpper to run.
    ''' </summary>
    Private Sub GridEX_Lookups_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Lookups.FormattingRow

        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Dim marg As String = CType(e.Row.Cells("LookupType").Value, String).ToUpper

            Select Case marg
                Case Is = "CONTACT"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 0

                Case Is = "COMPANY"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 1

                Case Is = "GROUP"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 2

            End Select

            Dim diff As Long

            Dim dd As DateInterval = DateInterval.Day

            ' DateDiff by Day on the two date parts counts calendar days, not elapsed hours. A
            ' lookup made at 23:59 yesterday gives 1, and one made three days ago falls to the
            ' Else branch and shows "3 days ago ".
            diff = DateDiff(dd, CDate(e.Row.Cells("LookupDate").Value).Date, Now.Date)

            If diff >= 0 And diff <= 1 Then

                Select Case diff
                    Case 0
                        ' Both labels are padded with trailing spaces to ten characters, the same
                        ' width as "Yesterday ".
                        e.Row.Cells("DisplayDate").Text = "Today     "
                    Case 1
                        e.Row.Cells("DisplayDate").Text = "Yesterday "
                End Select
            Else

                e.Row.Cells("DisplayDate").Text = CStr(DateDiff(DateInterval.Day, CDate(e.Row.Cells("LookupDate").Value).Date, Now.Date)) & " days ago "

            End If

        End If

    End Sub

    ''' <summary>
    ''' Applies the same icon and day-label rules as the lookups grid, reading the same LookupType
    ''' and LookupDate columns.
    ''' </summary>
    Private Sub GridEX_Favorites_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Favorites.FormattingRow

        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Dim marg As String = CType(e.Row.Cells("LookupType").Value, String).ToUpper

            Select Case marg
                Case Is = "CONTACT"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 0

                Case Is = "COMPANY"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 1

                Case Is = "GROUP"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 2
            End Select

            Dim diff As Long

            Dim dd As DateInterval = DateInterval.Day

            diff = DateDiff(dd, CDate(e.Row.Cells("LookupDate").Value).Date, Now.Date)

            If diff >= 0 And diff <= 1 Then
                Select Case diff
                    Case 0
                        e.Row.Cells("DisplayDate").Text = "Today     "
                    Case 1
                        e.Row.Cells("DisplayDate").Text = "Yesterday "
                End Select
            Else
                e.Row.Cells("DisplayDate").Text = CStr(DateDiff(DateInterval.Day, CDate(e.Row.Cells("LookupDate").Value).Date, Now.Date)) & " days ago "
            End If
        End If
    End Sub

    ''' <summary>
    ''' DisplayDate and DisplayTime hold text such as "10 days ago", which would not sort by date. A
    ''' click on either column is therefore replaced by a sort on LookupDate, with the SrtOrder
    ''' field toggled on each click. If there are no sort keys, SortKeys(0) throws and the empty
    ''' Catch ignores it.
    ''' </summary>
    Public Sub GridEX_Lookups_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Lookups.SortKeysChanged
        Try
            If (Me.GridEX_Lookups.RootTable.SortKeys(0).Column.DataMember = "DisplayDate") Or (Me.GridEX_Lookups.RootTable.SortKeys(0).Column.DataMember = "DisplayTime") Then
                If SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                    SrtOrder = Janus.Windows.GridEX.SortOrder.Descending
                Else
                    SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending
                End If


                Me.GridEX_Lookups.RootTable.SortKeys.Clear()

                ' The replacement key is on LookupDate, which fails the test above, so if changing
                ' the keys raises this event again, the handler does nothing more.
                Me.GridEX_Lookups.RootTable.SortKeys.Add(New GridEXSortKey(Me.GridEX_Lookups.RootTable.Columns("LookupDate"), SrtOrder))
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Uses the selected row's Key as a file name. A LOOKUP rule is read from AppLookupFolder and a
    ''' LOOKUP-! rule from the workgroup Queries folder, each as Key plus ".qry". The loaded
    ''' criteria then open in the host's advanced query dialog. A missing file makes FileStream
    ''' throw, and nothing here catches it.
    ''' </summary>
    Private Sub EditCriteria()

        Dim aKey As String = CType(Me.GridEX_FilesDataRules.GetRow.DataRow.Key, String)

        Dim sCriteria As Lookups.Criteria()

        Select Case Me.GridEX_FilesDataRules.GetRow.DataRow.FilterType.ToString.ToUpper
            Case Is = "LOOKUP"

                ' The stream is closed when Using ends, before the dialog opens, so the file is
                ' not held open while the user edits.
                Using FS As New FileStream(CStr(Me.AppLookupFolder + aKey + ".qry"), FileMode.Open)
                    sCriteria = Me.HostApplication.ActFramework.Lookups.LoadLookupCriteria(FS)
                End Using

                Me.HostApplication.UILookupManager.ShowAdvancedQuery(sCriteria)


            Case Is = "LOOKUP-!"

                Using FS As New FileStream(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Queries\" + aKey + ".qry", FileMode.Open)
                    sCriteria = Me.HostApplication.ActFramework.Lookups.LoadLookupCriteria(FS)
                End Using

                Me.HostApplication.UILookupManager.ShowAdvancedQuery(sCriteria)

            Case Else
                MessageBox.Show("Lists can not be edited.", Me.AssemblyInfo.Description, MessageBoxButtons.OK)
        End Select

    End Sub

    Private Sub GridEX_FilesDataRules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_FilesDataRules.DoubleClick
        EditCriteria()
    End Sub

    Private Sub GridEX_FilesDataRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_FilesDataRules.CellValueChanged

        ' Only changes to the checkbox selector column act; edits to other cells are ignored.
        If Not e.Column.ActAsSelector Then Exit Sub

        Dim isEnabled As Boolean = False
        isEnabled = Me.GridEX_FilesDataRules.GetRow.IsChecked

        Dim sItem As String = Me.GridEX_FilesDataRules.GetRow.DataRow.Key

        'set the enabled flag
        Select Case Me.GridEX_FilesDataRules.GetRow.DataRow.FilterType.ToString.ToUpper
            ' The FilterType picks which DataSet owns the rule. Only the first row with a matching
            ' Key is updated, and rows whose Key is DBNull are skipped before the comparison.
            Case Is = "LOOKUP"
                For Each row As DataRow In Me.oDSFilesCLPLookups.Tables("Rules").Rows()
                    If row.Item("Key") IsNot System.DBNull.Value Then
                        If row.Item("Key") = sItem Then
                            row.Item("isEnabled") = isEnabled
                            Exit For
                        End If
                    End If
                Next

            Case Is = "LOOKUP-!"

                For Each row As DataRow In Me.oDSFilesACTLookups.Tables("Rules").Rows()
                    If row.Item("Key") IsNot System.DBNull.Value Then
                        If row.Item("Key") = sItem Then
                            row.Item("isEnabled") = isEnabled
                            Exit For
                        End If
                    End If
                Next

            Case Else

                For Each row As DataRow In Me.oDSFilesLookupLists.Tables("Rules").Rows()
                    If row.Item("Key") IsNot System.DBNull.Value Then
                        If row.Item("Key") = sItem Then
                            row.Item("isEnabled") = isEnabled
                            Exit For
                        End If
                    End If
                Next

        End Select

        ' The current row and the first visible row are saved and put back after the refresh, so
        ' the user keeps their place in the rules grid.
        Dim idx As Integer = Me.GridEX_FilesDataRules.Row
        Dim fidx As Integer = Me.GridEX_FilesDataRules.FirstRow
        RefreshContactList()
        Me.GridEX_FilesDataRules.FirstRow = fidx
        Me.GridEX_FilesDataRules.Row = idx

        HostApplication.UIContactManager.ShowListView()
    End Sub

    Private Sub GridEX_FilesDataRules_dblClick(ByVal sender As Object, ByVal e As System.EventArgs)
        EditCriteria()
    End Sub

    Private Sub GridEX_FilesDataRules_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_FilesDataRules.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            ' Each bound item is read as a GridEXFormatCondition, and its Enabled flag sets the
            ' row's checkbox.
            e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled

        End If
    End Sub
#End Region

#Region "LOOKUP RULES "
    ''' <summary>
    ''' A DataSet is written only if its Rules table has rows, so emptying a table leaves its XML
    ''' file unchanged. The workgroup rules go to Queries\QueriesRules.xml. An exception stops the
    ''' remaining writes: access denial returns silently, and any other error is logged.
    ''' </summary>
    Private Sub LookupsTablesSave()
        Try

            If Me.oDSFilesACTLookups.Tables("Rules").Rows.Count <> 0 Then Me.oDSFilesACTLookups.WriteXml(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() + "\Queries\QueriesRules.xml")
            If Me.oDSFilesCLPLookups.Tables("Rules").Rows.Count <> 0 Then Me.oDSFilesCLPLookups.WriteXml(Me.xmlFileNameLookupRules)
            If Me.oDSFilesLookupLists.Tables("Rules").Rows.Count <> 0 Then Me.oDSFilesLookupLists.WriteXml(Me.xmlFileNameContactListsRules)
        Catch exp As UnauthorizedAccessException
            Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "LookupsTablesSave")
        End Try
    End Sub

    Public Sub LookupsTablesBind()

        Try
            ' A failure in BindLookupsAct is swallowed, so binding goes on with whatever the three
            ' DataSets already hold.
            Me.BindLookupsAct()

        Catch ex As Exception
        End Try
        Try
        Catch ex As Exception
        End Try
        Try
        Catch ex As Exception
        End Try

        ' The list is rebuilt on each call, gathering the two lookup DataSets and then the lists
        ' DataSet, so each rule row appears once per bind.
        Me.AryFilesLookupRules = New ArrayList

        For Each drow As DataRow In Me.oDSFilesACTLookups.Tables("Rules").Rows
            Me.AryFilesLookupRules.Add(GridExBaseCon(Me.GridEX_FilesDataRules, drow, 0))
        Next

        For Each drow As DataRow In Me.oDSFilesCLPLookups.Tables("Rules").Rows
            Me.AryFilesLookupRules.Add(GridExBaseCon(Me.GridEX_FilesDataRules, drow, 0))
        Next

        'Deal With Lists
        For Each drow As DataRow In Me.oDSFilesLookupLists.Tables("Rules").Rows
            Me.AryFilesLookupRules.Add(GridExBaseCon(Me.GridEX_FilesDataRules, drow, 0))

        Next

        ' Sorts the whole list, index 0 to Count - 1, by Key, so rules from all three sources are
        ' interleaved alphabetically before binding.
        SortObjectCol(Me.AryFilesLookupRules, 0, Me.AryFilesLookupRules.Count - 1, "Key")
        Me.GridEX_FilesDataRules.SetDataBinding(Me.AryFilesLookupRules, "")

    End Sub

#End Region

#Region "SharedProps"

#End Region

End Class
