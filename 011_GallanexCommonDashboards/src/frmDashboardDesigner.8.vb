' Drives the dashboard designer form for chart, pivot, grid and gauge dashboards. It opens the
' query and style editors and reloads the editing controls from the component being designed. The
' query button takes one of two paths. It either edits an external SQL and connection pair, or it
' builds a query from the date range, date field, filter and user selections and hands it to a
' report designer; both paths end in RefreshDashboard. RefresUI dispatches on EntityDashboardMode
' to a per-mode refresh that fills combo boxes from the live chart or pivot control. Most combos
' have their SelectedIndexChanged handler detached while they are filled and selected, and
' reattached afterwards, so that filling them does not run the change handlers.
Option Explicit On


Imports DevExpress.XtraPivotGrid

Imports Act.Framework.ComponentModel.Core
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Classes.Configuration

Imports Janus.Windows.GridEX

Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.ACTData

#Region "Act framewok .net Dashboards"

Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Private members"

#End Region

#Region "Controls"

#End Region

#Region "Public methods/functions"

    ''' <summary>
    ''' Shows the library's style chooser for the first gauge in GuageControl1 and maps its Boolean
    ''' result to a dialog result: True gives OK and False gives Cancel. If anything throws, for
    ''' example when the control has no gauges so Gauges(0) fails, the error is logged and None is
    ''' returned, so callers can tell a failure apart from a user cancel.
    ''' </summary>
    Public Function OpenGuageStyleChooser() As DialogResult

        Try
            'Preview style by style
            If DevExpress.XtraGauges.Core.StyleChooser.Show(GuageControl1.Gauges(0)) = True Then

                Return Windows.Forms.DialogResult.OK
            Else
                Return Windows.Forms.DialogResult.Cancel

            End If

        Catch ex As Exception
            LogError.Write(ex, "OpenGuageStyleChooser")
        End Try

        ' Reached only after an exception has been logged, because both branches of the If return
        ' early.
        Return Windows.Forms.DialogResult.None
    End Function

#End Region

#Region "CHART"

    ''' <summary>
    ''' Chart wizard page initializer that points the wizard at the chart hosted inside the custom
    ''' page control. e.Control must be a UserWizardPageACT; any other control makes the CType
    ''' throw, and that error is only logged, leaving e.Chart unchanged.
    ''' </summary>
    Private Sub MyWizardPage_InitializePage(ByVal sender As Object, ByVal e As DevExpress.XtraCharts.Wizard.InitializePageEventArgs)
        Try
            e.Chart = CType(e.Control, UserWizardPageACT).ChartControl1
        Catch ex As Exception
            LogError.Write(ex, "MyWizardPage_InitializePage")
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user define the dashboard's data query. An "ExternalSQL" table opens the external
    ''' SQL selector, and any other table builds a default query and opens the report designer. Both
    ''' paths end with a non-deferred RefreshDashboard, which also runs when the user cancels.
    ''' </summary>
    Private Sub uiBtbnOpenQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtbnOpenQuery.Click
        Try

            If Me.TableName = "ExternalSQL" Then
                'OPENS THE EXTERNAL SQL SELECTOR TO BUILD OR MODIFY AN EXTERNAL QUERY

                Dim ICONName As String = String.Empty
                ' Chooses the selector's icon from the runtime type name of this form, compared
                ' case-insensitively. The checks run in order and the first match wins; if no name
                ' matches, ICONName stays empty.
                If Me.GetType().ToString.ToUpper.Contains("DASHBOARDCHART") Then
                    ICONName = "imgChart.png"
                ElseIf Me.GetType().ToString.ToUpper.Contains("DASHBOARDGRID") Then
                    ICONName = "imgListView.png"
                ElseIf Me.GetType().ToString.ToUpper.Contains("DASHBOARDPIVOT") Then
                    ICONName = "imgPivotTable.png"
                ElseIf Me.GetType().ToString.ToUpper.Contains("DASHBOARDGUAGE") Then
                    ICONName = "imgGuage.png"
                End If

                ' The current external SQL and connection string are passed in so that the
                ' selector can edit them. Only an OK result replaces them, and both are replaced
                ' together.
                Dim chartii As New frmSelectExternalSQL(Nothing, Me.HostFramework, Me.TableName, True, ICONName, Me.EntityDashboardMode, Me.ExternalDashBoardName, Me.ExternalConnectionString, Me.ExternalSQLString)
                If chartii.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.ExternalSQLString = chartii.GetSQLString
                    Me.ExternalConnectionString = chartii.GetConnectionString

                Else
                    'User must have hit the X button to cancel don't do anytyhing
                End If

            Else
                'OPENS DEV-EXPRESS REPORT BUILDER WIZARARD TO BUILD OR MODIFY AN ACT SQL QUERY
                'OPENS DEV-EXPRESS ACT! REPORT BUILDER  TO OPEN AN act SQL STATEMENT BUILDER


                Dim FileNamePath As String = Application.StartupPath + "\Tools\ActiveDatabaseSoftware.ActiveQueryBuilder.dll"
                ' Checks for the two query builder DLLs in the application's Tools folder.
                Dim FileNamePathII As String = Application.StartupPath + "\Tools\ActiveDatabaseSoftware.OLEDBMetadataProvider.dll"
                Dim Exist1 As Boolean = System.IO.File.Exists(FileNamePath)
                Dim Exist2 As Boolean = System.IO.File.Exists(FileNamePathII)

                ' The warning appears if either file is present, but it is only informational:
                ' execution continues to the report designer whatever the user does.
                If Exist1 Or Exist2 Then

                    Dim ExpirationMessage As String = "act! uses an older version of some 3rd party files. " +
                                                 "If you rename these two files and restart act! this query builder feature will work. " +
                                                 "These files reside in the act! tools folder: " + Application.StartupPath + "\Tools\"
                    ExpirationMessage += ControlChars.Cr
                    ExpirationMessage += ControlChars.Cr
                    ExpirationMessage += "ActiveDatabaseSoftware.ActiveQueryBuilder.dll" + ControlChars.Cr
                    ExpirationMessage += "ActiveDatabaseSoftware.OLEDBMetadataProvider.dll"
                    ExpirationMessage += ControlChars.Cr
                    ExpirationMessage += ControlChars.Cr
                    ExpirationMessage += "HINT: Rename 'ActiveDatabaseSoftware.ActiveQueryBuilder.DLL' to 'ActiveDatabaseSoftware.ActiveQueryBuilder.OLD'"

                    MessageBox.Show(ExpirationMessage, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
                ' In VB, comparing a string with = Nothing is also true for an empty string. So a
                ' default query is built whenever no query is stored, including after the user
                ' rejected a designed query below, which sets QueryString to String.Empty.
                If Me.QueryString = Nothing Or Me.QueryString Is String.Empty Then
                    'Get querystring from act! attributed chart.All sorts of custom queries could go here

                    'EXTRACT ALL FILTER CONDITIONS FROM THE DATE RANGE GRID
                    Dim DateRangeFilterCondition As String = String.Empty
                    ' When no row is selected in the date range grid, the filter falls back to
                    ' "Current Month"; otherwise the selected row's format condition key is used.
                    If GridEX_DateRange.GetRow Is Nothing Then
                        DateRangeFilterCondition = "Current Month"
                    Else
                        DateRangeFilterCondition = CType(GridEX_DateRange.GetRow.DataRow, myGridEXFormatCondition).Key.ToString
                    End If

                    ' cboDateFields must have a selected ObjectNamed, otherwise this cast or
                    ' .Value throws and the whole click is abandoned into the log. Its Value holds
                    ' the date field name, which is then converted to the OLEDB form expected by
                    ' the SQL builder.
                    Dim FieldDate As String = CType(cboDateFields.SelectedItem, ObjectNamed).Value.ToString


                    FieldDate = SQL.ConvertDataMemberForOLEDB2(ACTTableName.None, Me.TableName, FieldDate, Nothing, False, Nothing)

                    ' Both calls build the same statement and differ only in where the date range
                    ' bounds come from. Without a preferences object the form's
                    ' CurrentDateRangeStart/End are used; otherwise the values come from the
                    ' "Filter.CurrentDateRangeStart" and "Filter.CurrentDateRangeEnd" preference
                    ' keys.
                    If Me.PreferencesDashboard Is Nothing Then

                        Me.QueryString = SQL.GetDashboardSQLStatement(Me.HostFramework, Me.TableName, String.Empty, DateRangeFilterCondition, Me.GetFilterCondition(FilterEditor1.FilterCondition), Me.QueryString, GetSelectedUsers(), FieldDate, Me.CurrentDateRangeStart, Me.CurrentDateRangeEnd, chkActivityCleared.Checked)
                    Else

                        Me.QueryString = SQL.GetDashboardSQLStatement(Me.HostFramework, Me.TableName, String.Empty, DateRangeFilterCondition, Me.GetFilterCondition(FilterEditor1.FilterCondition), Me.QueryString, GetSelectedUsers(), FieldDate, Me.PreferencesDashboard.GetValue("Filter.CurrentDateRangeStart"), Me.PreferencesDashboard.GetValue("Filter.CurrentDateRangeEnd"), chkActivityCleared.Checked)
                    End If

                End If


                ' The report designer starts from the current QueryString, which is either the
                ' stored query or the default built above.
                Dim chartii As New Gallanex.Common.Reporting.frmReportDesigner(Me.HostFramework, Me.PreferencesDashboard, Me.QueryString, Me.TableName)

                Cursor.Current = Cursors.WaitCursor

                ' The designer is shown modally over the hosting form; the query is kept only when
                ' the designer returns OK and the user also confirms the text in the Yes/No
                ' prompt.
                If chartii.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.OK Then

                    If MessageBox.Show("Use this query string for this dashboard?" + ControlChars.Cr + ControlChars.Cr + chartii.DashboardQueryString, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        ' Choosing No clears the query instead of keeping the old one, so the next
                        ' click rebuilds the default query from the current filters.
                        Me.QueryString = chartii.DashboardQueryString
                    Else
                        'Discard the changes
                        Me.QueryString = String.Empty

                    End If
                Else
                    'User must have hit the X button to cancel don't do anytyhing
                End If
            End If

            ' Runs after both the external and the designer path, and whether the dialogs were
            ' confirmed or cancelled, with deferral off so the dashboard reloads at once.
            RefreshDashboard(False)

        Catch ex As Exception
            LogError.Write(ex, "uiBtbnOpenQuery")
        End Try

    End Sub

#End Region

#Region "Form Logic"

    ''' <summary>
    ''' Re-syncs the editing controls with the component for the current EntityDashboardMode. Grid
    ''' and List modes have no per-mode refresh here.
    ''' </summary>
    Private Sub RefresUI()

        Select Case EntityDashboardMode
            Case Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle.Chart
                RefresUIChart()
            Case Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle.PivotTable, Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle.Pivot
                RefreshUIPivot()
            Case Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle.Grid, Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle.List
            Case Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle.Guage
                RefreshUIGauge()
        End Select

        ' Activity dashboards (TableName compared case-insensitively) also reload their data here
        ' when chkACTOLEReader is unchecked, honouring the defer-update checkbox.
        If chkACTOLEReader.Checked = False And TableName.ToUpper = "ACTIVITY" Then
            RefreshDashboard(chkDeferUpdate.Checked)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the pivot field list and the skin combo from PivotGridControl1. It exits at once
    ''' while the pivot has no fields, leaving both lists as they were.
    ''' </summary>
    Private Sub RefreshUIPivot()

        Try
            If Me.PivotGridControl1.Fields.Count = 0 Then

                'Not defined yet
                Exit Sub
            Else

                '#RGET LIST OF available FIELDS IN  PIVOT GRID CONTROL
                Dim CurrentRow As Integer = Me.GridEX1PivotFields.Row
                ' The grid's current row and first visible row are saved so that the scroll
                ' position survives the rebinding below.
                Dim CurrentFirstRow As Integer = Me.GridEX1PivotFields.FirstRow

                'Setup Pivot Grid right gridex with availabel pivot 
                'grid fields
                Me.AryPivotFields = New ArrayList

                ' Field names come from the data grid GridEX's root table columns, not from the
                ' pivot fields, and each DataMember serves as both name and value.
                For Each col As GridEXColumn In GridEX.RootTable.Columns
                    Me.AryPivotFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(col.DataMember, col.DataMember))
                Next

                With GridEX1PivotFields
                    .SetDataBinding(Me.AryPivotFields, "")

                    ' The old position is restored only if the saved row still exists in the new
                    ' list. For example, if row 3 was current and the list now has 2 rows, the
                    ' grid simply scrolls to row 0.
                    If .RowCount > CurrentRow And CurrentRow > -1 And .RowCount > 0 Then
                        .FirstRow = CurrentFirstRow
                        .Row = CurrentRow
                    Else
                        .EnsureVisible(0)
                    End If

                End With


                For Each PivotGridFieldI As PivotGridField In Me.PivotGridControl1.Fields

                    ' Only empty captions are filled, so captions set by the user are kept. The
                    ' field name is uppercased, every occurrence of TableName followed by a space
                    ' is removed, and the rest is passed to ProperCase; with TableName "CONTACT",
                    ' "Contact City" becomes "CONTACT CITY" and then "CITY" before proper casing.
                    If PivotGridFieldI.Caption = String.Empty Then
                        PivotGridFieldI.Caption = Gallanex.Common.Utilities.Strings.ProperCase(PivotGridFieldI.FieldName.ToUpper.Replace(Me.TableName + " ", ""))
                    End If

                Next


                'ADD SKINS TO SKIN COMBO BOX

                'Auto Load All Skins onto combo list:
                RemoveHandler Me.cboPivotSkin.SelectedIndexChanged, AddressOf cboPivotSkin_SelectedIndexChanged


                ' The combo lists every skin registered with the default skin manager, followed by
                ' each LookAndFeelStyle name except Skin itself, because that value only means
                ' "use a named skin".
                Dim skins As DevExpress.Skins.SkinContainerCollection = DevExpress.Skins.SkinManager.Default.Skins

                Me.cboPivotSkin.Items.Clear()

                For i As Integer = 0 To skins.Count - 1
                    Dim skinUnit As String = String.Empty

                    Me.cboPivotSkin.Items.Add(skins(i).SkinName)
                Next

                'ADD THE LOOK AND FEEL STYLES
                For Each chartAppearance1 As DevExpress.LookAndFeel.LookAndFeelStyle In [Enum].GetValues(GetType(DevExpress.LookAndFeel.LookAndFeelStyle))
                    If Not chartAppearance1 = DevExpress.LookAndFeel.LookAndFeelStyle.Skin Then
                        Me.cboPivotSkin.Items.Add(chartAppearance1.ToString)
                    End If
                Next

                Me.cboPivotSkin.Sorted = True
                ' Selects the pivot's current skin name; if that name is not in the list,
                ' SelectedItem stays Nothing and "Aspect" is used instead.
                Me.cboPivotSkin.SelectedItem = Me.PivotGridControl1.LookAndFeel.SkinName

                If Me.cboPivotSkin.SelectedItem Is Nothing Then
                    Me.cboPivotSkin.SelectedItem = "Aspect"
                End If

                ' Reattached only after the list and selection are final, so the fill above never
                ' applied a skin to the pivot.
                AddHandler Me.cboPivotSkin.SelectedIndexChanged, AddressOf cboPivotSkin_SelectedIndexChanged

            End If

        Catch ex As Exception
            LogError.Write(ex, "RefresUIPivot")
        End Try


    End Sub
    Private Sub RefreshUIGauge()

        Try
        Catch ex As Exception
            LogError.Write(ex, "RefresUIPivot")
        End Try

    End Sub

    ''' <summary>
    ''' Re-syncs the chart editing combos (appearance, palette, chart type, argument, value and
    ''' X-axis scale) from ChartControl1. When the chart has no series yet, it first populates the
    ''' date fields and opens the designer.
    ''' </summary>
    Private Sub RefresUIChart()

        Try

            If Me.ChartControl1.Series.Count = 0 Then

                PopulateDateFieldsGeneric()

                Dim NewChart As Boolean = True
                If NewChart = True Then
                    '
                    'OPEN QUERY BUILDER

                    uiBtbnOpenDesigner_Click(Nothing, Nothing)
                Else
                    'FIND A DEFAULT TABLE/Date field and date value to plot
                    Dim DateField As String = String.Empty
                    Dim DValuefield As String = String.Empty
                    Dim StrSeries As String = "Series 1"
                    Dim NewSeries As New DevExpress.XtraCharts.Series(StrSeries, DevExpress.XtraCharts.ViewType.Bar)

                    'be carefull not define here as this is also defined as a property in the master class
                    NewSeries.LegendText = StrSeries
                    NewSeries.SummaryFunction = "COUNT()"
                    NewSeries.ArgumentDataMember = DateField

                    ' CInt of an empty string throws, so this branch cannot build a series while
                    ' DValuefield is empty.
                    NewSeries.ArgumentScaleType = CInt(DValuefield)
                    NewSeries.Label.LineVisible = True

                    NewSeries.Label.TextOrientation = DevExpress.XtraCharts.TextOrientation.Horizontal


                    'ADD THE NEW SERIES "SERIES 1"

                    Me.ChartControl1.Series.Add(NewSeries)

                End If

            End If

            With cboAppearanceName

                RemoveHandler cboAppearanceName.SelectedIndexChanged, New System.EventHandler(AddressOf Me.cboAppearanceName_SelectedIndexChanged)

                'POPULATE APPEARANCES
                Me.cboAppearanceName.Items.Clear()
                Me.cboAppearanceName.Items.Add("Dark")
                Me.cboAppearanceName.Items.Add("Dark Flat")
                Me.cboAppearanceName.Items.Add("Gray")
                Me.cboAppearanceName.Items.Add("Light")
                Me.cboPaletteName.Sorted = True
                Dim AppearanceName As String = Me.ChartControl1.AppearanceName

                ' Selecting the chart's own appearance name works only if it matches one of the
                ' four entries exactly.
                Me.cboAppearanceName.SelectedItem = AppearanceName
                If Me.cboAppearanceName.SelectedItem Is Nothing Then

                    'Gray
                    Me.cboAppearanceName.SelectedIndex = 2
                End If

                AddHandler cboAppearanceName.SelectedIndexChanged, AddressOf Me.cboAppearanceName_SelectedIndexChanged

            End With

            With cboPaletteName

                'POPULATE PALLETTE NAMES


                Me.cboPaletteName.Items.Clear()
                Me.cboPaletteName.Items.Add("Apex")
                Me.cboPaletteName.Items.Add("Aspect")
                Me.cboPaletteName.Items.Add("Black and White")
                Me.cboPaletteName.Items.Add("Chameleon")
                Me.cboPaletteName.Items.Add("Civic")
                Me.cboPaletteName.Items.Add("Concourse")
                Me.cboPaletteName.Items.Add("Equity")
                Me.cboPaletteName.Items.Add("Flow")
                Me.cboPaletteName.Items.Add("Foundry")
                Me.cboPaletteName.Items.Add("Sage Silver")
                Me.cboPaletteName.Items.Add("Grayscale")
                Me.cboPaletteName.Items.Add("In A Fog")
                Me.cboPaletteName.Items.Add("Median")
                Me.cboPaletteName.Items.Add("Metro")
                Me.cboPaletteName.Items.Add("Module")
                Me.cboPaletteName.Items.Add("Nature Colors")
                Me.cboPaletteName.Items.Add("Northern Lights")
                Me.cboPaletteName.Items.Add("Office")
                Me.cboPaletteName.Items.Add("Opulent")
                Me.cboPaletteName.Items.Add("Oriel")
                Me.cboPaletteName.Items.Add("Origin")
                Me.cboPaletteName.Items.Add("Paper")
                Me.cboPaletteName.Items.Add("Pastel Kit")
                Me.cboPaletteName.Items.Add("Technic")
                Me.cboPaletteName.Items.Add("Terracotta Pie")
                Me.cboPaletteName.Items.Add("The Mixed")
                Me.cboPaletteName.Items.Add("The Trees")
                Me.cboPaletteName.Items.Add("Trek")
                Me.cboPaletteName.Items.Add("Urban")
                Me.cboPaletteName.Items.Add("Verve")
                ' Sorting is switched on after the items are added, so the selection below is
                ' matched by value rather than by position.
                Me.cboPaletteName.Sorted = True
                Dim PaletteName As String = Me.ChartControl1.PaletteName
                Me.cboPaletteName.SelectedItem = PaletteName
                If Me.cboPaletteName.SelectedItem Is Nothing Then

                    'SET SELECTED DEVEXPRESS PALETTE NAME
                    Me.cboPaletteName.SelectedItem = "Aspect"
                End If

            End With

            With cboChartType
                RemoveHandler cboChartType.SelectedIndexChanged, New System.EventHandler(AddressOf Me.cboChartType_SelectedIndexChanged)


                ' The chart type combo lists the ViewType names. A name matches the first series
                ' when the name plus "SeriesView" equals the view's serializable type name,
                ' ignoring case; for example "Bar" matches "BarSeriesView". From here on the code
                ' reads Series(0), so a chart with no series ends this method in the Catch.
                .DataSource = [Enum].GetNames(GetType(DevExpress.XtraCharts.ViewType))

                For Each itm As Object In Me.cboChartType.Items

                    If (itm.ToString + "SeriesView").ToUpper = ChartControl1.Series(0).View.TypeNameSerializable.ToUpper Then
                        Me.cboChartType.SelectedItem = itm
                        Exit For
                    End If

                Next

                AddHandler cboChartType.SelectedIndexChanged, AddressOf Me.cboChartType_SelectedIndexChanged

            End With


            With cboArgument
                RemoveHandler cboArgument.SelectedIndexChanged, AddressOf Me.cboArgument_SelectedIndexChanged

                Dim MatchDataMemeberSelectedItem As Boolean

                ' Selects the argument item whose Name equals the first series'
                ' ArgumentDataMember, ignoring case. If the series has no argument member, nothing
                ' is selected and the previous selection stays.
                For Each itm1 As ObjectNamed In Me.cboArgument.Items

                    If Not Me.ChartControl1.Series(0).ArgumentDataMember Is Nothing Then

                        MatchDataMemeberSelectedItem = itm1.Name.ToUpper = Me.ChartControl1.Series(0).ArgumentDataMember.ToUpper

                        If MatchDataMemeberSelectedItem = True Then
                            Me.cboArgument.SelectedItem = itm1
                            Exit For
                        End If
                    End If
                Next


                AddHandler cboArgument.SelectedIndexChanged, AddressOf Me.cboArgument_SelectedIndexChanged

            End With


            With cboValue
                RemoveHandler cboValue.SelectedIndexChanged, AddressOf Me.cboValue_SelectedIndexChanged
                RemoveHandler cboValueField.SelectedIndexChanged, AddressOf Me.cboValueField_SelectedIndexChanged

                Me.cboValueField.Items.Clear()
                Me.cboValueField.DisplayMember = "Name"

                ' Each argument item's Value holds a ScaleType, and only numerical arguments are
                ' offered as value fields for sums, averages and similar functions.
                For Each itm1 As ObjectNamed In Me.cboArgument.Items

                    'Populate by different value type like date/zipcodes //decimal grouops
                    If CType(itm1.Value, DevExpress.XtraCharts.ScaleType) = DevExpress.XtraCharts.ScaleType.Numerical Then
                        Me.cboValueField.Items.Add(itm1)
                    End If

                Next

                ' An empty SummaryFunction hides the value/summary panel. The string is parsed
                ' only when it contains "(".
                If Me.ChartControl1.Series(0).SummaryFunction.ToString = String.Empty Then
                    pnlValueSummaryFunction.Visible = False

                Else

                    pnlValueSummaryFunction.Visible = True

                    'IF SUPPORT SUMM FUNCTION
                    If Me.ChartControl1.Series(0).SummaryFunction.IndexOf("(") > -1 Then

                        Dim ValueFieldI As String = String.Empty
                        Dim ValueByI As String = String.Empty

                        ' The function name is the text before "(". The field is the rest with
                        ' parentheses and brackets removed: "SUM([Amount])" gives "SUM" and
                        ' "Amount", and "COUNT()" gives "COUNT" and an empty field.
                        ValueFieldI = Me.ChartControl1.Series(0).SummaryFunction.Substring(0, Me.ChartControl1.Series(0).SummaryFunction.IndexOf("("))
                        ValueByI = Me.ChartControl1.Series(0).SummaryFunction.Substring(Me.ChartControl1.Series(0).SummaryFunction.IndexOf("(")).Replace("(", "").Replace(")", "").Replace("[", "").Replace("]", "")

                        Me.cboValue.SelectedItem = Gallanex.Common.Utilities.Strings.ProperCase(ValueFieldI)

                        ' COUNT needs no value field, so the field combo is disabled; any other
                        ' function selects the value field whose Name equals the parsed field,
                        ' ignoring case.
                        If Me.cboValue.SelectedItem.ToString.ToUpper = "COUNT" Then
                            Me.cboValueField.Enabled = False
                            Me.cboValueField.SelectedItem = ""
                        Else
                            Me.cboValueField.Enabled = True

                            For Each itmValueField As ObjectNamed In Me.cboValueField.Items
                                If itmValueField.Name.ToUpper = ValueByI.ToUpper Then
                                    Me.cboValueField.SelectedItem = itmValueField
                                    Exit For
                                End If
                            Next

                        End If


                    End If

                End If

                AddHandler cboValue.SelectedIndexChanged, AddressOf Me.cboValue_SelectedIndexChanged
                AddHandler cboValueField.SelectedIndexChanged, AddressOf Me.cboValueField_SelectedIndexChanged

            End With

            With cboXAxisScaleMode

                RemoveHandler cboXAxisScaleMode.SelectedIndexChanged, AddressOf Me.cboXAxisScaleMode_SelectedIndexChanged
                RemoveHandler cboXAxisMeasureUnit.SelectedIndexChanged, AddressOf Me.cboXAxisMeasureUnit_SelectedIndexChanged
                RemoveHandler cboXAxisGridUnit.SelectedIndexChanged, AddressOf Me.cboXAxisGridUnit_SelectedIndexChanged

                'SCALE
                cboXAxisScaleMode.DataSource = [Enum].GetValues(GetType(DevExpress.XtraCharts.DateTimeScaleMode))


                'MEASURE UNIT
                cboXAxisMeasureUnit.DataSource = [Enum].GetValues(GetType(DevExpress.XtraCharts.DateTimeMeasurementUnit))

                'GRID UNIT
                cboXAxisGridUnit.DataSource = [Enum].GetValues(GetType(DevExpress.XtraCharts.DateTimeMeasurementUnit))


                ' Only an XYDiagram has an X axis with date-time scale settings; other diagrams,
                ' such as pie charts, hide the scale panel. With no diagram at all, the combos get
                ' the defaults AutomaticAverage, Month and Month.
                If Not Me.ChartControl1.Diagram Is Nothing Then

                    'FAIL CHECK: STRING DO NOT SUPPORT DATE TIME SCALE MODE 
                    If Not TypeOf Me.ChartControl1.Diagram Is DevExpress.XtraCharts.XYDiagram Then

                        'DIAGRAM IS NOT AN XY DIAGRAM (IE: PIE CHART)
                        'DATE TIME SCALE MODE IS NOT SUPPORTED
                        pnlScaleMode.Visible = False
                    Else

                        pnlScaleMode.Visible = True

                        'SET THE ACTUAL PROPERTY OF THE XYDIAGRAM X AXIS
                        cboXAxisScaleMode.SelectedItem = CType(Me.ChartControl1.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeScaleMode
                        ' The grid combo is filled with DateTimeMeasurementUnit values and is set
                        ' from the axis' DateTimeGridAlignment.
                        cboXAxisMeasureUnit.SelectedItem = CType(Me.ChartControl1.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit
                        cboXAxisGridUnit.SelectedItem = CType(Me.ChartControl1.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeGridAlignment

                        'Manual
                        If CType(cboXAxisScaleMode.SelectedItem, DevExpress.XtraCharts.DateTimeScaleMode) = DevExpress.XtraCharts.DateTimeScaleMode.Manual Then
                            ' Measure unit and grid alignment apply only in Manual scale mode, so
                            ' both combos are enabled only then.
                            Me.cboXAxisMeasureUnit.Enabled = True
                            Me.cboXAxisGridUnit.Enabled = True
                        Else
                            'SCALE UNIT/GRID CAN ONLY BE USED WHEN SCALE is set TO MANUAL
                            Me.cboXAxisMeasureUnit.Enabled = False
                            Me.cboXAxisGridUnit.Enabled = False

                        End If

                    End If

                Else

                    'NO DIAGRAM: ASSIGN DEFAULTS
                    Me.cboXAxisScaleMode.SelectedItem = DevExpress.XtraCharts.DateTimeScaleMode.AutomaticAverage
                    Me.cboXAxisMeasureUnit.SelectedItem = DevExpress.XtraCharts.DateTimeMeasurementUnit.Month
                    Me.cboXAxisGridUnit.SelectedItem = DevExpress.XtraCharts.DateTimeMeasurementUnit.Month


                End If

                ' All three handlers are reattached only after the selections have been made from
                ' the diagram, so loading the values does not write them back to the chart.
                AddHandler cboXAxisScaleMode.SelectedIndexChanged, AddressOf Me.cboXAxisScaleMode_SelectedIndexChanged
                AddHandler cboXAxisMeasureUnit.SelectedIndexChanged, AddressOf Me.cboXAxisMeasureUnit_SelectedIndexChanged
                AddHandler cboXAxisGridUnit.SelectedIndexChanged, AddressOf Me.cboXAxisGridUnit_SelectedIndexChanged


            End With

        Catch ex As Exception
            ' Any failure above, such as a missing first series, stops the refresh at that point
            ' and leaves the remaining combos as they were.
            LogError.Write(ex, "RefresUIChart")
        End Try

    End Sub

#End Region
    End Class
#End Region
