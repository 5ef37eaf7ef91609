Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Data.SQL
Imports Act.Shared
Imports Act.Shared.Extensions
Imports Act.Shared.Shared
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports DevComponents.DotNetBar
Imports Act.Framework.MutableEntities
Imports Act.Framework.Finders
Imports Act.Framework.Database
Imports Gallanex.Common.GridEx
Imports Janus.Windows.UI.CommandBars
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Companies.CompanyHelper
Imports Act.Framework.Contacts.ContactHelper
Imports Act.Framework.Groups.GroupHelper
Imports Act.UI
Imports Gallanex.Common.GridEx.frmSelectColumnsGeneric
Imports Act.Framework.ConflictDetection
Imports Act.Framework.MultiValue
Imports Act.Framework.Data
Imports Act.Framework.DatabaseUpgrades
Imports Act.Framework.ReportingServices
Imports Act.Framework.SchemaUpgrades
Imports Act.Framework.Security
Imports Act.Shared.Licensing
Imports Janus.Windows.EditControls
Imports Gallanex.Common.DocEngine
Imports Act.UI.ImportWizard
Imports Act.UI.Common
Imports Act.Framework.Opportunities.OpportunityHelper
Imports Janus.Windows.UI.Dock
Imports System.Windows.Forms
Imports Act.UI.MultiValue
Imports Janus.Windows.Schedule
Imports Janus.Windows.Schedule.Dialogs
Imports Janus.Windows.Schedule.Providers.ICalendar
Imports System.Drawing.Drawing2D
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Toolkit.SQL
Imports Act.Framework.Opportunities
Imports Act.Framework.Calendars
Imports Act.Framework.Calendars.Recurrency
Imports Act.Framework.Tasks
Imports Gallanex.Common.DocEngine.HTML.Structure
Imports Gallanex.Common.DocEngine.HTML.Styles
Imports Gallanex.Common.DocEngine.Global
Imports Gallanex.Common.WebService
Imports Janus.Windows.FilterEditor
Imports System.IO
Imports System.Data
Imports Act.Framework.Templates
Imports Act.Framework.Filters
Imports System.Globalization
Imports Janus.Windows.CalendarCombo
Imports Gallanex.Common.Views.UI
Imports DevExpress.Data
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Forms
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.Utils
Imports DevExpress.Utils.LocalizationExtender
Imports DevExpress.XtraPivotGrid
Imports DevExpress.PivotGrid
Imports Gallanex.Common.Data.MultiValue
Imports Gallanex.Common.Data.Filters
Imports Act.Framework.ConflictDetection.ConflictDetectionHelper
Imports Act.Framework.Notes
Imports library = Gallanex.Common.Utilities.Library

' Members of usrViewGeneric that 025's files call and only 024's copy of usrViewGeneric (its usrViewGeneric.26, .27 and .31) declares, joined here
' as they stand there (025's copy holds the rest of the class).
Partial Public Class usrViewGeneric

    ' ---- from 024_GallanexCommonViews/usrViewGeneric.26.vb ----
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' sender is typed as Object, so GetRow, Row and DataRow are bound late at run
            ' time. A Nothing row means the click landed where no row exists, and that is
            ' taken as a request to create a new item.
            If sender.GetRow(sender.row) Is Nothing Then
                SubItemNew()
                Exit Sub
            End If
            ' A row without a bound data row has nothing to edit.
            If sender.GetRow(sender.row).datarow Is Nothing Then Exit Sub
            ' Commits any pending cell edit to the data source before the row is moved or
            ' edited, so the editor works from current values.
            CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()

            ' Prevent any clicking on sub-headings.
            If Not sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record Then
                ' Walks up from a group or sub-heading row to the nearest record row above it.
                ' The cap of 10000 steps stops the loop from spinning forever when no record
                ' row can be reached. When the cap is hit, SubItemEdit still runs on whatever
                ' row is current.
                Dim i As Integer = 0
                Do While Not sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record
                    sender.Row -= 1
                    i += 1
                    If i = 10000 Then Exit Do
                Loop
            End If


            ' We NO LONGER USE a lookup record view. 
            ' You MUST have a fully custom modified entity definition for sub-entity!

            SubItemEdit()

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_DoubleClick")
        End Try

    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try

            ' Column buttons reuse the double-click path. The ColumnActionEventArgs is passed
            ' on as plain EventArgs and is not read there.
            GridEX1_DoubleClick(sender, e)

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_ColumnButtonClick")
        Finally

        End Try
    End Sub

    Private Sub GridEX_Files_CurrentLayoutChanging(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        ' Stores the grid's current settings into the outgoing layout before the switch, so
        ' changes made in that layout are kept.
        If Not usrGridExGeneric.GridEX.CurrentLayout Is Nothing Then
            usrGridExGeneric.GridEX.CurrentLayout.Update()
        End If

    End Sub

    ''' <summary>
    ''' Empty handler: resizing the client area runs no code here.
    ''' </summary>
    Private Sub GridEX_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_ColumnMoved(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    End Sub

    Private Sub GridEX_RegionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_SizingColumn(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.SizingColumnEventArgs)

    End Sub

    Private Sub GridEX1_ColumnHeaderClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        ' The handler body is empty, so a header click does nothing beyond what the grid does
        ' itself.
        Try


        Catch ex As Exception
            LogError.Write(ex, "GridEX1_ColumnHeaderClick")
        Finally

        End Try
    End Sub

    Private Sub GridEX1_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' With no host application, the sort is kept in the grid layout. Inside the host,
            ' only Company, Contact, Group and Opportunity tables save their sort order
            ' through UpdateSortOrderACT. Any other table name leaves the sort change unsaved.
            If HostApplication Is Nothing Then

                LayoutSaveGridEx()
            Else
                Select Case HostTableName
                    ' Only these four table types have a sort order saved in the host.
                    Case ACTTableName.Company, ACTTableName.Contact, ACTTableName.Group, ACTTableName.Opportunity
                        UpdateSortOrderACT()
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_SortKeysChanged")
        Finally


        End Try
    End Sub


    ' ---- from 024_GallanexCommonViews/usrViewGeneric.31.vb ----
    Private Sub GridEXSubEntity_FilterConditionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Exceptions here are ignored without logging, unlike FilterApplied.
        Try
            UpdateNavigationBar()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridEXSubEntity_FilterApplied(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UpdateNavigationBar()
            If uiPanelChart.Closed = False Then
                Dim FilterString As String = GetFilterCondition(usrGridExGeneric.GridEX.RootTable.FilterCondition)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXSubEntity_FilterApplied")
        End Try
    End Sub

    ''' <summary>
    ''' A filter value as a date in invariant month/day/year form, whatever the culture.
    ''' </summary>
    Private Shared Function FilterDate(ByVal Value As Object) As String
        Return DateTime.Parse(Value.ToString()).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Builds filter text from a Janus condition tree, recursing into nested conditions. Any
    ''' exception is logged and the result is an empty string, for example when DateTime.Parse
    ''' cannot read a date value.
    ''' </summary>
    Private Function GetFilterCondition(ByVal FilterCondition As Janus.Data.IJanusCondition) As String
        Try
            Dim WhereClause As String = ""
            Dim SubWhereClause As String = ""
            If FilterCondition IsNot Nothing Then
                If FilterCondition.Field IsNot Nothing Then
                    Dim Value1 As String = ""
                    Dim Value2 As String = ""
                    If FilterCondition.Value1 IsNot Nothing Then Value1 = FilterCondition.Value1.ToString()
                    If FilterCondition.Value2 IsNot Nothing Then Value2 = FilterCondition.Value2.ToString()
                    ' An empty Value1 returns at once, except for null tests, so this node's
                    ' sub-conditions are dropped as well, not just its own comparison.
                    If Value1 = String.Empty AndAlso _
                       FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.IsNull AndAlso _
                       FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.NotIsNull Then
                        Return String.Empty
                    End If
                    ' The column expression is always built as character data, whatever the
                    ' field's real type.
                    Dim ColumnSelect As String = ConvertDataMemberForOLEDB2(FilterCondition.Field.DataMember, FieldDataType.Character, False)

                    WhereClause &= ColumnSelect
                    If FilterCondition.Field.DataTypeCode = System.TypeCode.DateTime Then

                        ' For dates, BeginsWith, EndsWith and Contains become plain equality on
                        ' the date, and NotContains becomes inequality. Dates are written as #...#
                        ' in invariant month/day/year format.
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith OrElse _
                            FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith OrElse _
                            FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains OrElse _
                            FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then

                            WhereClause &= "= #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains OrElse _
                           FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then

                            WhereClause &= "<> #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then

                            WhereClause &= "> #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then

                            WhereClause &= ">= #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then

                            WhereClause &= "< #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then

                            WhereClause &= "<= #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then

                            ' Between repeats the column expression so that each bound is a full
                            ' comparison joined by AND.
                            WhereClause &= ">= #" & FilterDate(FilterCondition.Value1) & "# AND " &
                                    ColumnSelect & "<= #" & FilterDate(FilterCondition.Value2) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then

                            WhereClause &= "< #" & FilterDate(FilterCondition.Value1) & "# OR  " &
                                    ColumnSelect & " > #" & FilterDate(FilterCondition.Value2) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then

                            WhereClause &= " Is Null "

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then

                            WhereClause &= " Is not Null "

                        End If

                    Else
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ' Single quotes are doubled inside every literal. Example:
                                    ' it's becomes 'it''s'.
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ' For Decimal fields the whole clause is replaced, not
                                    ' appended, because the column is wrapped in a convert to
                                    ' string before the like.
                                    WhereClause = " convert(" & ColumnSelect & ", 'System.String') like '" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    WhereClause &= " like '" & Value1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    WhereClause = " convert(" & ColumnSelect & ", 'System.String') like '%" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    WhereClause &= " like '%" & Value1.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    WhereClause = " convert(" & ColumnSelect & ", 'System.String') like '%" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    WhereClause &= " like '%" & Value1.Replace("'", "''") & "%'"
                            End Select


                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " <> '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    WhereClause = " convert(" & ColumnSelect & ", 'System.String') not like '%" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    WhereClause &= " not like '%" & Value1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            WhereClause &= "='" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            WhereClause &= "<> '" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    WhereClause &= " > '" & Value1.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            WhereClause &= " >= '" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            WhereClause &= " < '" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            WhereClause &= " <= '" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    ' For Decimal fields, IsNull is treated as a value <= '0'. For
                                    ' other types the clause is replaced by an isnull(...,'')
                                    ' test, so null and empty text match alike.
                                    WhereClause &= " <= '0'"
                                Case Else
                                    WhereClause = " isnull(" & ColumnSelect & ",'')=''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    WhereClause &= " > '0'"
                                Case Else
                                    WhereClause = " isnull(" & ColumnSelect & ",'')<>''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    WhereClause &= " >= '" & Value1.Replace("'", "''") & "' AND  " _
                                     & ColumnSelect & " <= '" & Value2.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    WhereClause &= " < '" & Value1.Replace("'", "''") & "' OR  " _
                                                     & ColumnSelect & " > '" & Value2.Replace("'", "''") & "'"
                            End Select

                        End If
                    End If

                End If
                ' Every child, including the first, is prefixed by its operator. When this node
                ' has no field of its own, the text therefore begins with that operator.
                If FilterCondition.Conditions.Count > 0 Then
                    For Each subCondition As Janus.Data.IJanusCondition In FilterCondition.Conditions
                        ' This writes And back into the caller's condition object, so the tree is
                        ' changed by building text from it.
                        If subCondition.LogicalOperator = Janus.Data.LogicalOperator.None Then
                            subCondition.LogicalOperator = Janus.Data.LogicalOperator.And
                        End If

                        ' Only children that have children of their own are wrapped in
                        ' parentheses. Example: a child with two leaves gives " AND (A like 'x%'
                        ' OR B='y')".
                        If subCondition.Conditions.Count > 0 Then
                            SubWhereClause = "("
                        Else
                            SubWhereClause = ""
                        End If

                        SubWhereClause &= GetFilterCondition(subCondition)

                        If subCondition.Conditions.Count > 0 Then
                            SubWhereClause &= ")"
                        End If
                        If SubWhereClause <> "" Then
                            ' The operator enum name is upper-cased, so LogicalOperator.Or is
                            ' emitted as "OR".
                            WhereClause &= " " & subCondition.LogicalOperator.ToString().ToUpper() & " "
                            WhereClause &= SubWhereClause
                        End If
                    Next
                End If
            End If
            Return WhereClause
        Catch ex As Exception
            LogError.Write(ex, "GetFilterCondition")
        End Try
        Return String.Empty
    End Function

    Private Sub SortDescending()
        ' The context menu is closed and pending messages are pumped so that the menu disappears
        ' before the grid is changed.
        ContextMenuColumns.Close()
        Application.DoEvents()

        ' Existing sort keys are cleared, so only the clicked column stays sorted.
        usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
        Dim oSortItem As GridEXSortKey = New GridEXSortKey
        Dim sortcol As GridEXColumn = CurrentGridEXColumn
        oSortItem.Column = sortcol
        oSortItem.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        usrGridExGeneric.GridEX.RootTable.SortKeys.Add(oSortItem)

    End Sub

    Private Sub SortAscending()
        ContextMenuColumns.Close()
        Application.DoEvents()

        usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
        Dim oSortItem As GridEXSortKey = New GridEXSortKey
        Dim sortcol As GridEXColumn = CurrentGridEXColumn
        oSortItem.Column = sortcol
        oSortItem.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
        usrGridExGeneric.GridEX.RootTable.SortKeys.Add(oSortItem)

    End Sub

    Private Sub ColumnsBestFitAll()
        ContextMenuColumns.Close()
        Dim previousCursor As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        usrGridExGeneric.GridEX.ColumnAutoResize = False
        usrGridExGeneric.GridEX.AutoSizeColumns()
        System.Windows.Forms.Cursor.Current = previousCursor
    End Sub

    Private Sub ColumnsAutoFit()
        ContextMenuColumns.Close()
        Application.DoEvents()
        ' This toggles auto-resize. When it turns off, each visible column is widened by 5, for
        ' example from 100 to 105.
        usrGridExGeneric.GridEX.ColumnAutoResize = Not usrGridExGeneric.GridEX.ColumnAutoResize
        If usrGridExGeneric.GridEX.ColumnAutoResize = False Then
            For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                If column.Visible = True Then column.Width += 5
            Next
        End If

    End Sub


    ' ---- from 024_GallanexCommonViews/usrViewGeneric.27.vb ----
	Private Sub UpdateSortOrderACT()
		Try
			' Without a host application there is no list to sort.
			If HostApplication Is Nothing Then Exit Sub

			' When SortCriteriaACT is Nothing, the host lists keep their current order.
			If Not SortCriteriaACT Is Nothing Then
				Select Case HostTableName
					Case ACTTableName.Contacts
						HostApplication.ApplicationState.CurrentContactList.Sort(SortCriteriaACT)
					Case ACTTableName.Companies
						If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
							HostApplication.ApplicationState.CurrentCompanyList.Sort(SortCriteriaACT)
						End If
					Case ACTTableName.Groups
						If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
							HostApplication.ApplicationState.CurrentGroupList.Sort(SortCriteriaACT)
						End If
					Case ACTTableName.Opportunities
						If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
							HostApplication.ApplicationState.CurrentOpportunities.Sort(SortCriteriaACT)
						End If
					' Tables other than the four listed are not sorted.
					Case Else
				End Select
			End If
		Catch Ex As Exception
			LogError.Write(Ex, "UpdateSortOrderACT")
		End Try
	End Sub


    ' ---- from 024_GallanexCommonViews/usrViewGeneric.3.vb ----
    '================================================================================
    '                               P R O P E R T I E S 
    '================================================================================
    Private Function ConvertDataMemberForOLEDB2(ByVal sDataMember As String, ByVal ACTField As Object, Optional ByVal OrderBy As Boolean = False) As String
        Try
            ConvertDataMemberForOLEDB2 = String.Empty
            sDataMember = sDataMember.ToUpper

            Dim eDataType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Text
            If Not ACTField Is Nothing Then
                ' ACTField is late-bound. If it lacks ACTFieldType, the failure is ignored and
                ' the type stays Text.
                Try
                    eDataType = ACTField.ACTFieldType
                Catch ex As Exception

                End Try
            End If
            ' The prefix runs through the first space, so "CONTACT CITY" gives "CONTACT ". A
            ' member with no space makes IndexOf return -1, so the prefix is empty and the
            ' function returns empty.
            Dim preparser As String = sDataMember.Substring(0, sDataMember.IndexOf(" ") + 1)
            If preparser = String.Empty Then
                Return String.Empty
            End If
            ' Known system fields map to fixed underscore names, so "CONTACT EDIT DATE" gives
            ' "[CONTACT].[EDIT_DATE]".
            Select Case sDataMember
                Case preparser & "Create Date".ToUpper, preparser & "CREATION DATE".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[CREATE_DATE]"
                Case preparser & "Edit Date".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[EDIT_DATE]"
                Case preparser & "Last Edited by".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_EDITED_BY]"
                Case preparser & "Record Creator".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[RECORD_CREATOR]"
                Case preparser & "Record Manager".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[RECORD_MANAGER]"
                Case preparser & "Birth Date".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[BIRTH_DATE]"
                Case preparser & "IMPORT DATE".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[IMPORT_DATE]"
                Case preparser & "LAST ATTEMPT".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_ATTEMPT]"
                Case preparser & "LAST E-MAIL".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_E-MAIL]"
                Case preparser & "LAST MEETING".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_MEETING]"
                Case preparser & "LAST REACH".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_REACH]"
                Case preparser & "LETTER DATE".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LETTER_DATE]"
                ' "CONTACT CONTACTID" gives "[CONTACT].[CONTACTID]".
                Case preparser & preparser.Trim & "ID".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + preparser.Trim + "ID]"
                Case Else
                    ' The prefix was taken from sDataMember itself, so this always holds and
                    ' the prefix is always stripped. The bracketed column name keeps the
                    ' upper-cased text.
                    If sDataMember.ToUpper.StartsWith(preparser.ToUpper) Then
                        sDataMember = sDataMember.Substring(sDataMember.IndexOf(" ") + 1)
                    End If
                    If OrderBy Then
                        ' For a Note host, the four core prefixes map straight to bracketed
                        ' columns. Any other prefix is looked up as a field of this entity.
                        If HostTableName = ACTTableName.Note Then
                            Select Case preparser
                                Case "CONTACT "
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                Case "COMPANY "
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                Case "GROUP "
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                Case "OPPORTUNITY "
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                Case Else
                                    Dim field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                                    ' The lookup uses this control's EntityName, not the
                                    ' column prefix. If no field is found, the sort key yields
                                    ' empty.
                                    field = CustomSubEntity.GetFieldDescriptorByANYString(Me.EntityName & " " & sDataMember, Me.EntityManager)
                                    If Not field Is Nothing Then

                                        Select Case field.ACTFieldType
                                            Case Act.Framework.Database.FieldDataType.CharacterLarge
                                                ' Large text is cast to VARCHAR(8000) so it can be
                                                ' used in ORDER BY. Only the first 8000 characters
                                                ' then decide the order.
                                                ConvertDataMemberForOLEDB2 = " CONVERT([VARCHAR](8000), [" + preparser.Trim + "].[" + sDataMember + "])"
                                            Case Act.Framework.Database.FieldDataType.Image
                                                ' Image values are cut to their first 50 bytes for
                                                ' sorting, so values that share those bytes sort as
                                                ' equal.
                                                ConvertDataMemberForOLEDB2 = " CONVERT([VARBINARY](50), [" + preparser.Trim + "].[" + sDataMember + "])"
                                            Case Else
                                                ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                        End Select


                                    Else
                                        Return String.Empty
                                    End If
                            End Select
                        Else
                            Select Case eDataType
                                Case Act.Framework.Database.FieldDataType.CharacterLarge
                                    ConvertDataMemberForOLEDB2 = " CONVERT([VARCHAR](8000), [" + preparser.Trim + "].[" + sDataMember + "])"
                                Case Act.Framework.Database.FieldDataType.Image
                                    ConvertDataMemberForOLEDB2 = " CONVERT([VARBINARY](50), [" + preparser.Trim + "].[" + sDataMember + "])"
                                Case Else
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                            End Select
                        End If

                    Else
                        ' Without OrderBy, no cast is applied, whatever the field type.
                        ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                    End If

            End Select
            Return ConvertDataMemberForOLEDB2
        Catch ex As Exception
            ' On any error, the caller receives empty.
            LogError.Write(ex, "ConvertDataMemberForOLEDB2")
        End Try
        Return String.Empty
    End Function


End Class
