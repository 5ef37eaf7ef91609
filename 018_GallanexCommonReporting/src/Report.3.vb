' Builds DevExpress report layouts, either alert-style (XtraReportAlert) or XtraReportACT, from a
' text description of one master table followed by any number of related child tables. CreateAlert
' and CreateAiReport split that description and send the first table to AlertInitParentBand and
' AlertInitParentFields, and every later table to AlertInitChildBand and AlertInitChildFields. All
' of these methods work on the band collection of the report they are given. The band method for a
' table must run before its fields method, because the fields code looks up the detail band that
' the band method added. Each method catches its own exceptions and writes them to LogError, so a
' failure leaves a partly built report instead of stopping the caller.
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraTab
Imports Act.Framework.Collections
Imports Act.Framework.Update
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports System.Drawing
Imports System.Security.Cryptography
Imports Gallanex.Common.Controls

Partial Public Class Report

#Region "All Functions for Detail Reports"
#Region "Alert Functions"

    ''' <summary>
    ''' Creates and fills an XtraReportAlert. The first table in TableInformation drives the
    ''' report's detail, header and footer bands, and each later table becomes a DetailReportBand
    ''' bound through its Datamember. The method returns the report, or Nothing if any step throws,
    ''' so callers must check for Nothing.
    ''' </summary>
    Public Shared Function CreateAlert(CurrentConnectionString As String, ReportType As ExportOptions.ReportType, ScriptLanguage As DevExpress.XtraReports.ScriptLanguage, Landscape As Boolean, Style As ExportOptions.ReportStyle, TableInformation As String, CurrentDatabase As String, ReportNameandPath As String, Description As String, Author As String, Security As Data.SecurityRoles, Category As String, CascadeStyle As Boolean, MultiColumnMode As DevExpress.XtraReports.UI.MultiColumnMode, MultiColumnLayout As ColumnLayout, MultiColumnCount As Integer, MultiColumnSpacing As Integer, MultiColumnWidth As Integer, ApplyOddEvenStyle As Boolean, footerColor As Color, dtColorRules As System.Data.DataTable) As XtraReportAlert
        Try
            Dim myReport As New XtraReportAlert
            myReport.ReportPath = ReportNameandPath
            myReport.CurrentDatabase = CurrentDatabase
            myReport.ScriptLanguage = ScriptLanguage
            myReport.Landscape = Landscape
            myReport.ReportType = ReportType

            AlertInitStyles(myReport, Style)
            myReport.ReportDataSet = TableInformation

            myReport.Description = Description
            myReport.Author = Author
            myReport.HideReportRunner = "FALSE"
            myReport.AccessInContacts = "FALSE"
            myReport.AccessInCompanies = "FALSE"
            myReport.AccessInGroups = "FALSE"
            myReport.AccessInOpportunities = "FALSE"
            myReport.AccessInTaskList = "FALSE"

            myReport.SecurityRole = Security
            myReport.Category = Category
            AlertPopulateHeader(myReport, ReportNameandPath)
            AlertPopulateScript(myReport)

            Dim PageWidth As Integer = 0
            Dim reportBandParent As Band = Nothing
            Dim masterBand As Boolean = True
            Dim bookmark As String = String.Empty
            Dim newDataSet As DataSet = New DataSet(CurrentDatabase)

            ' Each segment between table delimiters is parsed by TableInfoClass into a table name,
            ' column lists, data member and connection string. The first segment is always treated
            ' as the master table.
            Dim tables As String() = myReport.ReportDataSet.Split(CType(TableInfoClass.delimiterTable, Char))
            For index As Integer = 0 To tables.Length - 1
                Dim tableInfo As New TableInfoClass(tables(index))

                ' Color rules are read once, against the master table and the connection string
                ' passed in, before the first table's own connection string can replace it.
                If index = 0 Then
                    AlertPopulateColorRules(myReport, dtColorRules, CurrentConnectionString, tableInfo.TableName, CurrentDatabase)

                    If masterBand Then
                        myReport.Bookmark = tableInfo.TableName
                        ' The child bookmark is the master table plus its first listed column, for
                        ' example "Orders" with columns "Id,Date" gives "Orders.Id". It is handed
                        ' only to the first child table.
                        bookmark = tableInfo.TableName & "." & tableInfo.Columns.Split(CType(",", Char))(0)
                    End If

                    AlertInitParentBand(tableInfo.TableName, myReport, MultiColumnMode, MultiColumnLayout, MultiColumnCount, MultiColumnSpacing, MultiColumnWidth, ApplyOddEvenStyle)

                    ' The literal ACTLOGON means keep the current connection. Any other value
                    ' replaces CurrentConnectionString, and the new value also carries over to
                    ' every later table that says ACTLOGON.
                    If Not tableInfo.ConnectionString = "ACTLOGON" Then CurrentConnectionString = tableInfo.ConnectionString

                    AlertInitParentFields(CurrentConnectionString, tableInfo.TableName, tableInfo.Columns, tableInfo.ColumnsGrouped, tableInfo.ColumnsSorted, MultiColumnCount, myReport, ApplyOddEvenStyle, CurrentDatabase, footerColor)
                    ' The master table's per-column width becomes the starting left offset for
                    ' child fields. For example, a usable width of 700 with 4 columns gives 175,
                    ' which is capped to 150. With 3 columns, 233.33 converts to 233 and is also
                    ' capped to 150.
                    PageWidth = CType((myReport.PageWidth - myReport.Margins.Left - myReport.Margins.Right) / tableInfo.Columns.Split(CType(",", Char)).Length, Integer)
                    If PageWidth > 150 Then PageWidth = 150
                Else

                    ' reportBandParent is Nothing for the first child, and for every child when
                    ' CascadeStyle is off, so those bands attach directly to the report. In
                    ' cascade mode each child nests inside the previous child's band.
                    reportBandParent = AlertInitChildBand(tableInfo.TableName, tableInfo.Datamember, myReport, reportBandParent)

                    If Not tableInfo.ConnectionString = "ACTLOGON" Then CurrentConnectionString = tableInfo.ConnectionString

                    AlertInitChildFields(CurrentConnectionString, tableInfo.TableName, tableInfo.Datamember, tableInfo.Columns, tableInfo.ColumnsGrouped, tableInfo.ColumnsSorted, myReport, reportBandParent, PageWidth, MultiColumnCount, bookmark, ApplyOddEvenStyle, CurrentDatabase)
                    ' Clearing the bookmark here means later child tables get no bookmark from the
                    ' master row.
                    bookmark = String.Empty

                    If Not CascadeStyle Then
                        reportBandParent = Nothing
                    Else
                        ' In cascade mode each deeper child is indented further. For example, with
                        ' usable width 700, a current offset of 150 and a child with 5 columns,
                        ' (700-150)/5 = 110, so the next child starts at 260. Each step adds at
                        ' most 150.
                        Dim ChildPageWidth As Integer = CType((myReport.PageWidth - myReport.Margins.Left - myReport.Margins.Right - PageWidth) / tableInfo.Columns.Split(CType(",", Char)).Length, Integer)
                        If ChildPageWidth > 150 Then ChildPageWidth = 150
                        PageWidth = PageWidth + ChildPageWidth
                    End If

                End If
            Next

            ' The finished layout is written as XML to ReportNameandPath before the in-memory
            ' report is returned.
            If Not ReportNameandPath Is String.Empty Then myReport.SaveLayoutToXml(ReportNameandPath)
            Return myReport
        Catch ex As Exception
            ' The error is logged under the name CreateReport, and execution falls through to
            ' Return Nothing.
            LogError.Write(ex, "CreateReport")
        End Try
        Return Nothing
    End Function


#End Region

#Region "Ai Reporting"

    ''' <summary>
    ''' Builds the same layout as CreateAlert, step for step, with the same parameters, so a change
    ''' to one usually needs to be made in the other as well. Errors are also logged under
    ''' CreateReport, and Nothing is returned on failure.
    ''' </summary>
    Public Shared Function CreateAiReport(CurrentConnectionString As String, ReportType As ExportOptions.ReportType, ScriptLanguage As DevExpress.XtraReports.ScriptLanguage, Landscape As Boolean, Style As ExportOptions.ReportStyle, TableInformation As String, CurrentDatabase As String, ReportNameandPath As String, Description As String, Author As String, Security As Data.SecurityRoles, Category As String, CascadeStyle As Boolean, MultiColumnMode As DevExpress.XtraReports.UI.MultiColumnMode, MultiColumnLayout As ColumnLayout, MultiColumnCount As Integer, MultiColumnSpacing As Integer, MultiColumnWidth As Integer, ApplyOddEvenStyle As Boolean, footerColor As Color, dtColorRules As System.Data.DataTable) As XtraReportAlert
        Try
            Dim myReport As New XtraReportAlert
            myReport.ReportPath = ReportNameandPath
            myReport.CurrentDatabase = CurrentDatabase
            myReport.ScriptLanguage = ScriptLanguage
            myReport.Landscape = Landscape

            myReport.ReportType = ReportType

            AlertInitStyles(myReport, Style)
            myReport.ReportDataSet = TableInformation

            myReport.Description = Description
            myReport.Author = Author
            myReport.HideReportRunner = "FALSE"
            myReport.AccessInContacts = "FALSE"
            myReport.AccessInCompanies = "FALSE"
            myReport.AccessInGroups = "FALSE"
            myReport.AccessInOpportunities = "FALSE"
            myReport.AccessInTaskList = "FALSE"

            myReport.SecurityRole = Security
            myReport.Category = Category

            AlertPopulateHeader(myReport, ReportNameandPath)
            AlertPopulateScript(myReport)

            Dim PageWidth As Integer = 0
            Dim reportBandParent As Band = Nothing
            Dim masterBand As Boolean = True
            Dim bookmark As String = String.Empty
            Dim newDataSet As DataSet = New DataSet(CurrentDatabase)

            ' The delimited table list is split and walked exactly as in CreateAlert: the first
            ' entry is the master table and the rest are child tables.
            Dim tables As String() = myReport.ReportDataSet.Split(CType(TableInfoClass.delimiterTable, Char))
            For index As Integer = 0 To tables.Length - 1
                Dim tableInfo As New TableInfoClass(tables(index))

                If index = 0 Then
                    AlertPopulateColorRules(myReport, dtColorRules, CurrentConnectionString, tableInfo.TableName, CurrentDatabase)

                    If masterBand Then
                        myReport.Bookmark = tableInfo.TableName
                        bookmark = tableInfo.TableName & "." & tableInfo.Columns.Split(CType(",", Char))(0)
                    End If

                    AlertInitParentBand(tableInfo.TableName, myReport, MultiColumnMode, MultiColumnLayout, MultiColumnCount, MultiColumnSpacing, MultiColumnWidth, ApplyOddEvenStyle)

                    If Not tableInfo.ConnectionString = "ACTLOGON" Then CurrentConnectionString = tableInfo.ConnectionString

                    AlertInitParentFields(CurrentConnectionString, tableInfo.TableName, tableInfo.Columns, tableInfo.ColumnsGrouped, tableInfo.ColumnsSorted, MultiColumnCount, myReport, ApplyOddEvenStyle, CurrentDatabase, footerColor)
                    PageWidth = CType((myReport.PageWidth - myReport.Margins.Left - myReport.Margins.Right) / tableInfo.Columns.Split(CType(",", Char)).Length, Integer)
                    If PageWidth > 150 Then PageWidth = 150
                Else

                    reportBandParent = AlertInitChildBand(tableInfo.TableName, tableInfo.Datamember, myReport, reportBandParent)

                    If Not tableInfo.ConnectionString = "ACTLOGON" Then CurrentConnectionString = tableInfo.ConnectionString

                    AlertInitChildFields(CurrentConnectionString, tableInfo.TableName, tableInfo.Datamember, tableInfo.Columns, tableInfo.ColumnsGrouped, tableInfo.ColumnsSorted, myReport, reportBandParent, PageWidth, MultiColumnCount, bookmark, ApplyOddEvenStyle, CurrentDatabase)
                    bookmark = String.Empty

                    If Not CascadeStyle Then
                        reportBandParent = Nothing
                    Else
                        ' This is the same cascading indent as CreateAlert: the remaining usable
                        ' width is divided by the child's column count, capped at 150 and added to
                        ' the running offset.
                        Dim ChildPageWidth As Integer = CType((myReport.PageWidth - myReport.Margins.Left - myReport.Margins.Right - PageWidth) / tableInfo.Columns.Split(CType(",", Char)).Length, Integer)
                        If ChildPageWidth > 150 Then ChildPageWidth = 150
                        PageWidth = PageWidth + ChildPageWidth
                    End If

                End If
            Next

            If Not ReportNameandPath Is String.Empty Then myReport.SaveLayoutToXml(ReportNameandPath)
            Return myReport
        Catch ex As Exception
            LogError.Write(ex, "CreateReport")
        End Try

        Return Nothing
    End Function
#End Region

#Region "Init Parent Band"

    ''' <summary>
    ''' Prepares the master detail band and a page header band on an XtraReportACT. If the report
    ''' already has a detail band, the first one is renamed and reused rather than a second one
    ''' being added.
    ''' </summary>
    Public Shared Sub InitParentBand(MasterBandName As String, Report As XtraReportACT, MultiColumnMode As DevExpress.XtraReports.UI.MultiColumnMode, MultiColumnLayout As ColumnLayout, MultiColumnCount As Integer, MultiColumnSpacing As Integer, MultiColumnWidth As Integer, ApplyOddEvenStyle As Boolean)
        Try

            ' The margins are fixed at 75 on each side here. Later width calculations subtract
            ' these margins from PageWidth, so changing them changes every column width.
            Report.Margins.Left = 75
            Report.Margins.Right = 75

            Dim masterBand As Boolean = False
            Dim detail As DetailBand

            ' masterBand records whether the detail band is new, because only a new band must be
            ' added to Report.Bands. Adding an existing band again would duplicate it.
            If DetailBandList(Report).Count = 0 Then
                detail = New DetailBand()
                masterBand = True
            Else
                detail = DetailBandList(Report)(0)
                masterBand = False
            End If

            detail.Height = 20
            detail.Name = MasterBandName & "_detail"

            ' The band of the column headers: AddColumnAndHeader puts each header label in the page header.
            Dim HeaderBand As New PageHeaderBand
            HeaderBand.Height = 20
            HeaderBand.Name = MasterBandName & "_header"

            ' Multi-column settings are applied only when the mode value is above zero. Otherwise
            ' the detail band keeps its existing multi-column settings.
            If MultiColumnMode > 0 Then
                detail.MultiColumn.ColumnCount = MultiColumnCount
                detail.MultiColumn.ColumnSpacing = MultiColumnSpacing
                detail.MultiColumn.ColumnWidth = MultiColumnWidth
                detail.MultiColumn.Layout = MultiColumnLayout
                detail.MultiColumn.Mode = MultiColumnMode
            End If

            If masterBand Then
                Report.Bands.AddRange(New Band() {detail, HeaderBand})
            Else
                Report.Bands.AddRange(New Band() {HeaderBand})
            End If

        Catch ex As Exception
            LogError.Write(ex, "InitMasterBand")
        End Try
    End Sub

    ''' <summary>
    ''' This is the alert version of InitParentBand. It does not touch the margins, reuses or
    ''' creates both the detail band and a group footer band, and uses a ReportHeaderBand, so the
    ''' column headers print once at the start of the report instead of on every page.
    ''' </summary>
    Public Shared Sub AlertInitParentBand(MasterBandName As String, Report As XtraReportAlert, MultiColumnMode As DevExpress.XtraReports.UI.MultiColumnMode, MultiColumnLayout As ColumnLayout, MultiColumnCount As Integer, MultiColumnSpacing As Integer, MultiColumnWidth As Integer, ApplyOddEvenStyle As Boolean)
        Try

            Dim detail As DetailBand
            Dim footerBand As GroupFooterBand
            Dim masterBand As Boolean = False
            Dim newFooterBand As Boolean = False
            If AlertDetailBandList(Report).Count = 0 Then
                detail = New DetailBand()
                masterBand = True
            Else
                detail = AlertDetailBandList(Report)(0)
                masterBand = False
            End If

            ' The first existing group footer band is reused. A new one is added to the report
            ' only when none exists, which prevents duplicate footers when the method runs on a
            ' report that already has one.
            If AlertGroupFooterBandList(Report).Count = 0 Then
                footerBand = New GroupFooterBand()
                newFooterBand = True
            Else
                footerBand = AlertGroupFooterBandList(Report)(0)
                newFooterBand = False
            End If

            detail.Height = 20
            detail.Name = MasterBandName & "_detail"

            ' The footer is 24 units high, 4 more than the detail row, to hold the footer cells
            ' that AlertInitParentFields later places in it.
            footerBand.Height = 24
            footerBand.Name = MasterBandName & "_footer"
            If newFooterBand Then Report.Bands.Add(footerBand)

            Dim HeaderBand As New ReportHeaderBand
            HeaderBand.Height = 20
            HeaderBand.Name = MasterBandName & "_header"

            If MultiColumnMode > 0 Then
                detail.MultiColumn.ColumnCount = MultiColumnCount
                detail.MultiColumn.ColumnSpacing = MultiColumnSpacing
                detail.MultiColumn.ColumnWidth = MultiColumnWidth
                detail.MultiColumn.Layout = MultiColumnLayout
                detail.MultiColumn.Mode = MultiColumnMode
            End If

            ' A new header band is added on every call, but the detail band is added only when
            ' this method created it.
            If masterBand Then
                Report.Bands.AddRange(New Band() {detail, HeaderBand})
            Else
                Report.Bands.AddRange(New Band() {HeaderBand})
            End If

        Catch ex As Exception
            LogError.Write(ex, "InitMasterBand")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a DetailReportBand for one child table, with its own detail band and group header
    ''' band. The method returns that band so the caller can nest the next child inside it, or
    ''' returns Nothing after logging an error.
    ''' </summary>
    Public Shared Function InitChildBand(DetailsBandName As String, DataMember As String, Report As XtraReportACT, reportBandParent As Band) As Band
        Try
            Dim t As New DetailReportBand
            t.Name = DetailsBandName
            t.DataMember = DataMember
            ' With PrintOnEmptyDataSource off, a child section with no related rows for the
            ' current master row prints nothing, not even its header.
            t.ReportPrintOptions.PrintOnEmptyDataSource = False

            Dim d As New DetailBand
            d.Name = DetailsBandName & "_details"
            d.HeightF = 20.0!

            Dim g As New GroupHeaderBand
            g.Name = DetailsBandName & "_header"
            g.HeightF = 20.0!

            t.Bands.AddRange(New Band() {d, g})
            ' A non-Nothing parent is cast to DetailReportBand. Callers should therefore pass only
            ' a value returned by this method or Nothing, since any other band type makes the cast
            ' throw.
            If Not reportBandParent Is Nothing Then
                CType(reportBandParent, DetailReportBand).Bands.Add(t)
            Else
                Report.Bands.AddRange(New Band() {t})
            End If

            Return t
        Catch ex As Exception
            LogError.Write(ex, "InitDetailBand")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' This is the alert counterpart of InitChildBand and builds the same three bands. When the
    ''' parent is Nothing (the first child, or every child when cascade is off), the
    ''' DetailReportBand attaches directly to the report.
    ''' </summary>
    Public Shared Function AlertInitChildBand(DetailsBandName As String, DataMember As String, Report As XtraReportAlert, reportBandParent As Band) As Band
        Try
            Dim t As New DetailReportBand
            t.Name = DetailsBandName
            t.DataMember = DataMember
            t.ReportPrintOptions.PrintOnEmptyDataSource = False

            Dim d As New DetailBand
            d.Name = DetailsBandName & "_details"
            d.HeightF = 20.0!

            Dim g As New GroupHeaderBand
            g.Name = DetailsBandName & "_header"
            g.HeightF = 20.0!

            t.Bands.AddRange(New Band() {d, g})
            If Not reportBandParent Is Nothing Then
                CType(reportBandParent, DetailReportBand).Bands.Add(t)
            Else
                Report.Bands.AddRange(New Band() {t})
            End If

            Return t
        Catch ex As Exception
            LogError.Write(ex, "InitDetailBand")
        End Try
        Return Nothing
    End Function
#End Region

#Region "Init Parent Fields"

    ''' <summary>
    ''' Lays out the master table's fields in three steps: one detail cell and header per column,
    ''' side by side; ascending sort fields on the detail band; and one group header band per
    ''' grouped column.
    ''' </summary>
    Public Shared Sub InitParentFields(ConnectionString As String, TableName As String, Columns As String, ColumnsGrouped As String, ColumnsSorted As String, ColumnCount As Integer, Report As XtraReportACT, OddEven As Boolean, CurrentDatabase As String)
        Try
            If Not Columns = String.Empty Then
                Dim detailbandLeft As Integer = 0
                ' Each column gets an equal share of the usable width, divided again by the
                ' multi-column count. For example, with a page width of 850 and margins of 75,
                ' that leaves 700. Four columns give 175 each; with ColumnCount 2 the result is
                ' 87.5, which rounds to 88. A ColumnCount of zero gives an infinite value, the
                ' Integer conversion throws, and the Catch logs it.
                Dim PageWidth As Integer = CType(((Report.PageWidth - Report.Margins.Left - Report.Margins.Right) / Columns.Split(CType(",", Char)).Length) / ColumnCount, Integer)

                For Each column As String In Columns.Split(CType(",", Char))
                    ' Columns are placed left to right in the order listed, each starting where
                    ' the previous one ended: 0, 175, 350 and so on.
                    AddColumnAndHeader(ConnectionString, Report, TableName, column, PageWidth, detailbandLeft, False, False, CurrentDatabase)
                    detailbandLeft = detailbandLeft + PageWidth
                Next
            End If

            If Not ColumnsSorted = String.Empty Then
                ' Report.Bands(BandKind.Detail) must already return the detail band added by
                ' InitParentBand. Sort fields are added in list order, so the first sorted column
                ' is the primary sort key.
                Dim detail As DetailBand = CType(Report.Bands(DevExpress.XtraReports.UI.BandKind.Detail), DetailBand)
                For Each column As String In ColumnsSorted.Split(CType(",", Char))
                    detail.SortFields.Add(New GroupField(column, XRColumnSortOrder.Ascending))
                Next
            End If

            If Not ColumnsGrouped = String.Empty Then
                ' One group header band is created for each grouped column, in list order. Each
                ' band's group field is the column name as written in ColumnsGrouped.
                For Each columnGroup As String In ColumnsGrouped.Split(CType(",", Char))
                    Dim headerMaster As New GroupHeaderBand
                    headerMaster.HeightF = 20.0!
                    ' Spaces become underscores in the band and label names, so a column named
                    ' "Last Name" produces the band groupheader_Last_Name.
                    headerMaster.Name = "groupheader_" & columnGroup.Replace(" ", "_")
                    Report.Bands.Add(headerMaster) 'add masterdetailband by definition
                    Dim headerGroupField As GroupField = New GroupField(columnGroup)
                    headerMaster.GroupFields.Add(headerGroupField)

                    ' The band always refers to the parent styles by name. They take effect only
                    ' if styles with those names exist in the report's style sheet.
                    headerMaster.StyleName = "StyleParentRow"
                    headerMaster.OddStyleName = "StyleParentOdd"
                    headerMaster.EvenStyleName = "StyleParentEven"

                    Dim labelMasterDetail As New XRLabel()
                    ' The group label spans the whole usable width and is 40 units high with
                    ' bottom-left text, so the group value sits at the bottom of a taller band.
                    ' CanGrow and WordWrap are off, so long values are cut off rather than
                    ' expanding the band.
                    labelMasterDetail.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right
                    labelMasterDetail.LeftF = 0
                    labelMasterDetail.Name = columnGroup.Replace(" ", "_")
                    labelMasterDetail.CanGrow = False
                    labelMasterDetail.WordWrap = False
                    labelMasterDetail.HeightF = 40
                    labelMasterDetail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomLeft

                    If OddEven Then
                        labelMasterDetail.StyleName = "StyleChildRow"
                        labelMasterDetail.OddStyleName = "StyleChildOdd"
                        labelMasterDetail.EvenStyleName = "StyleChildEven"
                    End If

                    labelMasterDetail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomLeft
                    ' The label is bound to TableName.column. The column must therefore belong to
                    ' the master table for the group value to appear.
                    labelMasterDetail.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, TableName & "." & columnGroup)})
                    headerMaster.Controls.Add(labelMasterDetail)
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "InitMasterBand")

        End Try
    End Sub

    ''' <summary>
    ''' This is the alert version of InitParentFields. It adds a second pass that places one footer
    ''' cell per column, using the same width and left offsets as the detail cells so each footer
    ''' lines up under its column. The footer cells receive footerColor.
    ''' </summary>
    Public Shared Sub AlertInitParentFields(ConnectionString As String, TableName As String, Columns As String, ColumnsGrouped As String, ColumnsSorted As String, ColumnCount As Integer, Report As XtraReportAlert, OddEven As Boolean, CurrentDatabase As String, footerColor As Color)
        Try
            If Not Columns = String.Empty Then
                Dim detailbandLeft As Integer = 0
                Dim PageWidth As Integer = CType(((Report.PageWidth - Report.Margins.Left - Report.Margins.Right) / Columns.Split(CType(",", Char)).Length) / ColumnCount, Integer)

                For Each column As String In Columns.Split(CType(",", Char))
                    AddColumnAndHeader(ConnectionString, Report, TableName, column, PageWidth, detailbandLeft, False, False, CurrentDatabase)
                    detailbandLeft = detailbandLeft + PageWidth
                Next
            End If

            If Not Columns = String.Empty Then
                Dim footerbandLeft As Integer = 0
                ' The footer width formula matches the detail width exactly. If either formula
                ' changes without the other, the footers will drift out of line with their
                ' columns.
                Dim footerPageWidth As Integer = CType(((Report.PageWidth - Report.Margins.Left - Report.Margins.Right) / Columns.Split(CType(",", Char)).Length) / ColumnCount, Integer)

                For Each column As String In Columns.Split(CType(",", Char))
                    AddColumnAndFooter(ConnectionString, Report, TableName, column, footerPageWidth, footerbandLeft, False, False, CurrentDatabase, footerColor)
                    footerbandLeft = footerbandLeft + footerPageWidth
                Next
            End If

            If Not ColumnsSorted = String.Empty Then
                ' The sorting again depends on AlertInitParentBand having already added the detail
                ' band. Each listed column becomes an ascending sort field, with the first one
                ' taking priority.
                Dim detail As DetailBand = CType(Report.Bands(DevExpress.XtraReports.UI.BandKind.Detail), DetailBand)
                For Each column As String In ColumnsSorted.Split(CType(",", Char))
                    Dim newgroup As New GroupField(column, XRColumnSortOrder.Ascending)
                    detail.SortFields.Add(newgroup)
                Next
            End If

            If Not ColumnsGrouped = String.Empty Then
                ' Grouping works as in InitParentFields: a group header band with a full-width
                ' label bound to TableName.column for each grouped column. The label uses the odd
                ' and even child styles only when OddEven is set.
                For Each columnGroup As String In ColumnsGrouped.Split(CType(",", Char))
                    Dim headerMaster As New GroupHeaderBand
                    headerMaster.HeightF = 20.0!
                    headerMaster.Name = "groupheader_" & columnGroup.Replace(" ", "_")
                    Report.Bands.Add(headerMaster) 'add masterdetailband by definition
                    Dim headerGroupField As GroupField = New GroupField(columnGroup)
                    headerMaster.GroupFields.Add(headerGroupField)

                    headerMaster.StyleName = "StyleParentRow"
                    headerMaster.OddStyleName = "StyleParentOdd"
                    headerMaster.EvenStyleName = "StyleParentEven"

                    Dim labelMasterDetail As New XRLabel()
                    labelMasterDetail.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right
                    labelMasterDetail.LeftF = 0
                    labelMasterDetail.Name = columnGroup.Replace(" ", "_")
                    labelMasterDetail.CanGrow = False
                    labelMasterDetail.WordWrap = False
                    labelMasterDetail.HeightF = 40
                    labelMasterDetail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomLeft

                    If OddEven Then
                        labelMasterDetail.StyleName = "StyleChildRow"
                        labelMasterDetail.OddStyleName = "StyleChildOdd"
                        labelMasterDetail.EvenStyleName = "StyleChildEven"
                    End If

                    labelMasterDetail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomLeft
                    ' The group label binds to the master table's column, so a grouped column
                    ' missing from that table leaves the label empty.
                    labelMasterDetail.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, TableName & "." & columnGroup)})
                    headerMaster.Controls.Add(labelMasterDetail)
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "InitMasterBand")

        End Try
    End Sub

#End Region

#End Region

End Class
