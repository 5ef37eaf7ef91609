' Runs the pivot field picker, the chart argument list and the date-range filter list of the
' dashboard designer form. Checking a field in GridEX1PivotFields adds an upper-cased
' PivotGridField. Its summary and grouping come from the field's type, looked up per entity table.
' Unchecking removes the field, and both paths end in RefreshUIPivot. BindDateRange rebuilds
' oDSDateRange's Rules table through LoadXMLFile_DateRangeDefaults, wraps and sorts the rows,
' binds them once, then restores the saved range. Picking the "Custom..." range stores dialog
' dates in PreferencesDashboard before RefreshDashboard.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGauges
Imports DevExpress.XtraPivotGrid

Imports Gallanex.Common.GridEx

Imports DevExpress.XtraEditors.Mask
Imports Janus.Windows.GridEX
Imports Act.UI
Imports System.Data

Imports DevExpress.XtraCharts
Imports Gallanex.Common.Utilities.Objects
Imports Act.Shared

Imports Act.Framework
Imports Gallanex.Common.Views
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.FieldDescriptors
Imports Act.Framework.Database


Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
#Region " Windows Form Designer generated code "
#End Region

#Region " Declarations "


#End Region
#Region " Pivot "

    ''' <summary>
    ''' Reacts only to edits in the selector (checkbox) column. The current row's checked state
    ''' decides whether its field is added to or removed from PivotGridControl1.
    ''' </summary>
    Private Sub GridEX1PivotFields_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1PivotFields.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim myIsChecked As Boolean = False
                ' GetRow returns the grid's current row, which is taken to be the row whose
                ' checkbox just changed.
                myIsChecked = GridEX1PivotFields.GetRow.IsChecked
                ' Each picker row is bound to an ObjectNamed whose Value holds the field name used
                ' for both the lookup and the pivot field.
                Dim myFieldName As String = CType(GridEX1PivotFields.GetRow.DataRow, Gallanex.Common.Utilities.Objects.ObjectNamed).Value.ToString

                If myIsChecked = True Then
                    Dim myManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                    Dim myCustSubEnt As CustomSubEntityGallanex = Nothing

                    ' myManager is read only by the Case Else lookup for custom tables.
                    myManager = GetEntityManager(HostFramework, TableName) 'Just to refresh the fields

                    ' The field is created upper-cased so the removal branch can find it again
                    ' with an upper-case comparison.
                    Dim myField1 As PivotGridField = New PivotGridField(myFieldName.ToUpper, PivotArea.ColumnArea)
                    myField1.Caption = myFieldName.ToUpper

                    ' The key column is listed as "TABLE TABLEID": TableName "Contact" gives
                    ' "CONTACT CONTACTID". Its caption shortens to "CONTACTID" and it counts
                    ' records instead of summing id values.
                    If myFieldName.ToUpper = Me.TableName.ToUpper & " " & Me.TableName.ToUpper & "ID" Then
                        myField1.Caption = Me.TableName.ToUpper & "ID"
                        myField1.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Count
                    Else

                        Dim oFieldDescriptor As Object = Nothing

                        ' The descriptor lookup depends on the entity table. The Opportunity and
                        ' Activity helpers take the framework first, and any other table goes
                        ' through the entity manager.
                        Select Case Me.TableName.ToUpper
                            Case "CONTACT"
                                oFieldDescriptor = GetContactFieldDescriptorByANY(myFieldName, HostFramework)
                            Case "COMPANY"
                                oFieldDescriptor = GetCompanyFieldDescriptorByANY(myFieldName, HostFramework)
                            Case "GROUP"
                                oFieldDescriptor = GetGroupFieldDescriptorByANY(myFieldName, HostFramework)
                            Case "OPPORTUNITY"
                                oFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, myFieldName)
                            Case "NOTE"
                                oFieldDescriptor = GetNoteFieldDescriptorByANY(myFieldName, HostFramework)
                            Case "HISTORY"
                                oFieldDescriptor = GetHistoryFieldDescriptorByANY(myFieldName, HostFramework)
                            Case "ACTIVITY"
                                oFieldDescriptor = GetActivityFieldDescriptorByANY(HostFramework, myFieldName)
                            Case Else
                                oFieldDescriptor = GetFieldDescriptorByANYString(myFieldName, myManager)
                        End Select

                        ' A Nothing descriptor means the name was not found, so the field falls
                        ' back to Count with its existing grouping.
                        If oFieldDescriptor IsNot Nothing Then
                            ' The descriptor is typed Object, so ACTFieldType and the comparisons
                            ' below are resolved late-bound at run time.
                            Dim oDataType As Object = oFieldDescriptor.ACTFieldType
                            ' Numeric, decimal and auto-increment fields are summed, e.g. an
                            ' amount column shows its total per cell.
                            If oDataType = FieldDataType.Numeric _
                                        Or oDataType = FieldDataType.Decimal _
                                        Or oDataType = FieldDataType.AutoIncrement Then

                                myField1.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                                myField1.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.Default

                            ElseIf oDataType = FieldDataType.Date _
                                        Or oDataType = FieldDataType.Time _
                                        Or oDataType = FieldDataType.DateTime Then

                                ' Date and time fields are counted and bucketed by month, so each
                                ' column shows how many records fall in each month.
                                myField1.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Count
                                myField1.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.DateMonth
                            Else
                                ' Text and all remaining types are counted with default grouping.
                                myField1.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Count
                                myField1.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.Default
                            End If
                        Else
                            myField1.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Count
                        End If

                    End If

                    ' New fields always start in the column area, as set in the constructor above.
                    PivotGridControl1.Fields.Add(myField1)
                Else

                    ' Unchecking removes only the first field whose name matches
                    ' case-insensitively.
                    Dim MyPivotFields As PivotGridFieldCollection = PivotGridControl1.Fields
                    For Each Element As PivotGridField In MyPivotFields
                        If Element.FieldName.ToUpper = myFieldName.ToUpper Then
                            ' Leaving the loop right after Remove keeps the For Each from going on
                            ' over a collection it has just changed.
                            PivotGridControl1.Fields.Remove(Element)
                            Exit For
                        End If
                    Next

                End If
                ' Runs after both adding and removing so the pivot display matches the picker.
                Me.RefreshUIPivot()


            End If
        Catch ex As Exception
            ' Errors are logged and swallowed. If the lookup throws, no field is added and the
            ' checkbox stays as the user left it.
            LogError.Write(ex, "GridEX1PivotFields_CellValueChanged")
        End Try
    End Sub

#End Region

#Region " Date Range "
    ''' <summary>
    ''' Generic date fields are filled in every mode. Only Chart mode adds the chart-specific
    ''' argument list; Table, Card and Gauge add nothing more.
    ''' </summary>
    Private Sub PopulateDateFields()
        PopulateDateFieldsGeneric()
        Select Case EntityDashboardMode
            Case GallanexEnumorators.ComponentStyle.Chart
                PopulateDateFieldsChart()
            Case GallanexEnumorators.ComponentStyle.Table
            Case GallanexEnumorators.ComponentStyle.Card
            Case GallanexEnumorators.ComponentStyle.Gauge
        End Select


        ' Refreshes with the defer checkbox's value, the same argument the selection handler uses.
        Me.RefreshDashboard(Me.chkDeferUpdate.Checked)

    End Sub

    ''' <summary>
    ''' Fills cboArgument with one ObjectNamed per visible column of the main grid. Each pairs a
    ''' chart ScaleType with the column's DataMember, e.g. a visible Int32 column "Age" becomes
    ''' (Numerical, "Age").
    ''' </summary>
    Private Sub PopulateDateFieldsChart()
        Try
            ' Clearing first keeps repeated calls from piling up duplicate entries.
            Me.cboArgument.Items.Clear()

            ' Items show their Name member, which is the column's DataMember.
            Me.cboArgument.DisplayMember = "Name"

            ' Hidden columns are skipped, so only columns the user can see are offered as chart
            ' arguments.
            For Each Element As GridEXColumn In Me.GridEX.RootTable.Columns
                If Element.Visible = True Then
                    Select Case Element.DataTypeCode 'GridEx DataType

                        ' Boolean, Byte, SByte, Char, String, Object and Empty columns map to
                        ' Qualitative. The integer, floating and decimal types map to Numerical,
                        ' and DateTime maps to DateTime.
                        Case TypeCode.Boolean
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Qualitative, Element.DataMember))

                        Case TypeCode.Byte
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Qualitative, Element.DataMember))

                        Case TypeCode.Char
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Qualitative, Element.DataMember))


                        Case TypeCode.DateTime
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.DateTime, Element.DataMember))
                        Case TypeCode.Decimal
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        Case TypeCode.Double
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        Case TypeCode.Empty
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Qualitative, Element.DataMember))
                        Case TypeCode.Int16
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        Case TypeCode.Int32
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        Case TypeCode.Int64
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        Case TypeCode.Object
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Qualitative, Element.DataMember))
                        Case TypeCode.SByte
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Qualitative, Element.DataMember))
                        Case TypeCode.Single
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        Case TypeCode.String
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Qualitative, Element.DataMember))
                        Case TypeCode.UInt16
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        Case TypeCode.UInt32
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        Case TypeCode.UInt64
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ScaleType.Numerical, Element.DataMember))
                        ' Of the TypeCode values, only DBNull reaches here. It stores the TypeCode
                        ' itself rather than a ScaleType.
                        Case Else
                            Me.cboArgument.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Element.DataTypeCode, Element.DataMember))
                    End Select
                End If
            Next

            ' Sorting orders the list by its shown text, so the combo order need not match the
            ' grid's column order.
            Me.cboArgument.Sorted = True


        Catch ex As Exception
            ' Failures are logged, and the combo keeps whatever items were added before the error.
            LogError.Write(ex, "Populate:PopulateDateFieldsChart")
        End Try

    End Sub


    Private Sub RunSQLCulture()
        Dim sql As String = ""

    End Sub


    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Lets pending window messages, such as the repaint of the new selection, run before the
        ' refresh does its work.
        Application.DoEvents()

        Me.RefreshDashboard(Me.chkDeferUpdate.Checked)

    End Sub

    ''' <summary>
    ''' Rebuilds the list of date ranges and, on first binding, picks the starting row.
    ''' SetHandlerOnStartUp True restores the saved range, and False always starts on the first row.
    ''' </summary>
    Private Sub BindDateRange(ByVal SetHandlerOnStartUp As Boolean)
        Try
            ' Date ranges are built in the Normal and DateRange design modes and in the modes whose window shows the filters.
            If Me.DesignModeDashboard = DesignModeDashboard.Normal Or Me.DesignModeDashboard = DesignModeDashboard.DateRange Or Me.DesignModeDashboard = DesignModeDashboard.DashboardDesigner Or Me.DesignModeDashboard = DesignModeDashboard.FilterDashboard Then

                ' Refills the Rules table in memory; each call starts from a cleared table.
                Me.LoadXMLFile_DateRangeDefaults()
                ' A fresh list is made on every call, holding one wrapped item per Rules row.
                Me.AryDatesRange = New System.Collections.ArrayList

                For Each element As System.Data.DataRow In oDSDateRange.Tables("Rules").Rows

                    ' Each row is wrapped by GridExBase with "KEY" as the key column. The
                    ' selection code below casts these items to myGridEXFormatCondition to read
                    ' Key.
                    Me.AryDatesRange.Add(GridExBase(GridEX_DateRange, element, 0, "KEY", Nothing))
                Next
                ' Sorts the whole list, index 0 through Count - 1, by SortID, so "All Dates"
                ' (SortID 1) comes first.
                Arrays.SortObjectCol(AryDatesRange, 0, (Me.AryDatesRange.Count - 1), "SortID")

                ' Binding and the starting selection happen only while the grid has no data
                ' source. Later calls rebuild AryDatesRange, but the grid keeps the list it was
                ' first bound to.
                If Me.GridEX_DateRange.DataSource Is Nothing Then
                    Me.GridEX_DateRange.SetDataBinding(Me.AryDatesRange, "")

                    If SetHandlerOnStartUp Then
                        ' The last range the user chose, stored under Filter.CurrentDateRange.
                        Dim myDateRange As String = Me.PreferencesDashboard.GetValue("Filter.CurrentDateRange")
                        ' History and Note tables always open on "Current Week", whatever was
                        ' saved.
                        If TableName.ToUpper = "HISTORY" Or TableName.ToUpper = "NOTE" Then myDateRange = "Current Week"

                        ' An empty saved value selects the first row. Otherwise the row whose Key
                        ' equals the value exactly, case included, is selected.
                        If Not myDateRange = String.Empty Then
                            If Me.GridEX_DateRange.RowCount > 0 Then

                                For Each s As GridEXRow In Me.GridEX_DateRange.GetRows
                                    ' If no Key matches, the grid keeps its default row.
                                    If myDateRange = CType(s.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString Then
                                        Me.GridEX_DateRange.Row = s.Position
                                        Exit For 'WILL STOP at the first row only
                                    End If

                                Next
                            End If
                        Else
                            ' After sorting, row 0 is "All Dates".
                            If Me.GridEX_DateRange.RowCount > 0 Then Me.GridEX_DateRange.Row = 0
                        End If
                    Else
                        If Me.GridEX_DateRange.RowCount > 0 Then Me.GridEX_DateRange.Row = 0
                    End If


                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "BindDateRange")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the fixed set of date-range choices in the Rules table in code. Column2 is the shown
    ''' text, Key is the value saved to preferences and compared elsewhere, and SortID sets the
    ''' display order.
    ''' </summary>
    Private Sub LoadXMLFile_DateRangeDefaults()
        Try

            ' Clearing first means each call yields exactly the rows below, with no duplicates
            ' from earlier calls.
            Me.oDSDateRange.Tables("Rules").Rows.Clear()

            Dim myDR As System.Data.DataRow = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "All Dates"
            ' Only "All Dates" is marked enabled; every other row is added with isEnabled False.
            myDR("isEnabled") = True
            ' Key matches the shown text. Saved preferences, the History/Note default "Current
            ' Week" and the "Custom..." check all compare against these exact strings.
            myDR("Key") = "All Dates"
            myDR("SortID") = 1
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Today"
            myDR("isEnabled") = False
            myDR("Key") = "Today"
            myDR("SortID") = 2
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Tomorrow"
            myDR("isEnabled") = False
            myDR("Key") = "Tomorrow"
            myDR("SortID") = 3
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Yesterday"
            myDR("isEnabled") = False
            myDR("Key") = "Yesterday"
            myDR("SortID") = 4
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Past"
            myDR("isEnabled") = False
            myDR("Key") = "Past"
            myDR("SortID") = 5
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Future"
            myDR("isEnabled") = False
            myDR("Key") = "Future"
            myDR("SortID") = 6
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Today and Future"
            myDR("isEnabled") = False
            myDR("Key") = "Today and Future"
            myDR("SortID") = 7
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Today and Next 7 days"
            myDR("isEnabled") = False
            myDR("Key") = "Today and Next 7 days"
            myDR("SortID") = 8
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Today and Next 30 days"
            myDR("isEnabled") = False
            myDR("Key") = "Today and Next 30 days"
            myDR("SortID") = 9
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Today and Last 7 days"
            myDR("isEnabled") = False
            myDR("Key") = "Today and Last 7 days"
            myDR("SortID") = 8
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Today and Last 30 days"
            myDR("isEnabled") = False
            myDR("Key") = "Today and Last 30 days"
            myDR("SortID") = 9
            oDSDateRange.Tables("Rules").Rows.Add(myDR)


            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Today and Past"
            myDR("isEnabled") = False
            myDR("Key") = "Today and Past"
            myDR("SortID") = 10
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Last Week"
            myDR("isEnabled") = False
            myDR("Key") = "Last Week"
            myDR("SortID") = 11
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Last Month"
            myDR("isEnabled") = False
            myDR("Key") = "Last Month"
            myDR("SortID") = 12
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Last Quarter"
            myDR("isEnabled") = False
            myDR("Key") = "Last Quarter"
            myDR("SortID") = 13
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Last Year"
            myDR("isEnabled") = False
            myDR("Key") = "Last Year"
            myDR("SortID") = 14
            oDSDateRange.Tables("Rules").Rows.Add(myDR)


            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Current Week"
            myDR("isEnabled") = False
            myDR("Key") = "Current Week"
            myDR("SortID") = 15
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Current Month"
            myDR("isEnabled") = False
            myDR("Key") = "Current Month"
            myDR("SortID") = 16
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Current Quarter"
            myDR("isEnabled") = False
            myDR("Key") = "Current Quarter"
            myDR("SortID") = 17
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Current Year"
            myDR("isEnabled") = False
            myDR("Key") = "Current Year"
            myDR("SortID") = 18
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Next Week"
            myDR("isEnabled") = False
            myDR("Key") = "Next Week"
            myDR("SortID") = 19
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Next Month"
            myDR("isEnabled") = False
            myDR("Key") = "Next Month"
            myDR("SortID") = 20
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Next Quarter"
            myDR("isEnabled") = False
            myDR("Key") = "Next Quarter"
            myDR("SortID") = 21
            oDSDateRange.Tables("Rules").Rows.Add(myDR)

            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Next Year"
            myDR("isEnabled") = False
            myDR("Key") = "Next Year"
            myDR("SortID") = 22
            oDSDateRange.Tables("Rules").Rows.Add(myDR)


            ' This key must stay identical to the literal tested in GridEX_DateRange_Click, or the
            ' custom date dialog will never open.
            myDR = Me.oDSDateRange.Tables("Rules").NewRow
            myDR("Column2") = "Custom..."
            myDR("isEnabled") = False
            myDR("Key") = "Custom..."
            myDR("SortID") = 23
            oDSDateRange.Tables("Rules").Rows.Add(myDR)


        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
        End Try
    End Sub

#Region " CUSTOM DATES "

    ''' <summary>
    ''' Opens the custom date dialog only when the clicked row's Key is "Custom...". Clicks on other
    ''' rows do nothing here.
    ''' </summary>
    Private Sub GridEX_DateRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
        Try
            ' Reads the first selected item. If nothing is selected, indexing throws and the outer
            ' Catch logs it.
            If CType(Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key = "Custom..." Then
                ' Both ends default to today when no valid saved range exists.
                Dim myCurrentDateRangeStart As Date = Now.Date
                Dim myCurrentDateRangeEnd As Date = Now.Date

                ' Parse failures are swallowed. If the start parses but the end does not, the
                ' start keeps its saved value and the end stays today.
                Try
                    myCurrentDateRangeStart = Date.Parse(Me.PreferencesDashboard.GetValue("Filter.CurrentDateRangeStart"))
                    myCurrentDateRangeEnd = Date.Parse(Me.PreferencesDashboard.GetValue("Filter.CurrentDateRangeEnd"))
                Catch

                End Try

                ' The dialog opens on the saved or default range.
                Dim myDateRangePopup As New Utilities.frmDateRange(myCurrentDateRangeStart, myCurrentDateRangeEnd)

                If myDateRangePopup.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.OK Then
                    ' The chosen dates are read from Shared members of frmDateRange, not from the
                    ' dialog instance. They are saved as short date strings in the current
                    ' culture, the same culture Date.Parse reads them back with.
                    Me.PreferencesDashboard.SetValue("Filter.CurrentDateRangeStart", Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString)
                    Me.PreferencesDashboard.SetValue("Filter.CurrentDateRangeEnd", Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString)
                    ' Passes True rather than the defer checkbox value the other callers use.
                    Me.RefreshDashboard(True)
                End If
                ' Disposed after both OK and Cancel, since the modal dialog is not disposed by
                ' closing.
                myDateRangePopup.Dispose()

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub


#End Region

#End Region


End Class
