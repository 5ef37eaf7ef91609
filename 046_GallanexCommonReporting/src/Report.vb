' Builds, saves and runs DevExpress report layouts for a master table and optional detail tables,
' and shows a modal progress form. CreateReport creates an XtraReportACT, registers eight named
' styles through InitStyles, fills the header label and script, and then walks the table
' descriptions. The first table gets the report's own detail band, page-header captions and group
' bands through InitParentBand and InitParentFields; each later table gets a DetailReportBand from
' InitChildBand, which InitChildFields then fills. Column widths and left offsets come from the
' page width minus the 75-unit margins that InitParentBand sets, so that call must come before any
' width arithmetic. The field helpers look up display metadata through
' Data.GetACTDataFieldByFunctionColumn, bind labels to "Table.Column" members, and the finished
' layout is written to the given path.
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports System.Collections.Generic
Imports DevExpress.XtraReports
Imports System.IO

''' <summary>
''' Holds only shared helpers and no instance state, so every method works on the report or form
''' passed to it or created inside it.
''' </summary>
Public Class Report

    ''' <summary>
    ''' Opens a saved report layout in frmRun as a modal dialog, but only when the file exists and
    ''' the form reports CanRun. Every failure, including a missing file, is caught and written to
    ''' the error log with the path, so the caller never sees an exception.
    ''' </summary>
    Public Shared Sub RunReport(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportNameandPath As String, ByVal CurrentUserSecurityRole As Data.SecurityRoles, ByVal ProductMode As Utilities.GallanexEnumorators.ProductMode, ByVal OwnerForm As Windows.Forms.Form)
        Try
            ' Checked up front so a missing layout produces one logged message naming the path,
            ' rather than a failure inside frmRun.
            If File.Exists(ReportNameandPath) Then
                ' The Using block disposes the run form after the dialog closes, and also when
                ' CanRun is False and nothing is shown.
                Using FormRun As New frmRun(CurrentConnectionString, CurrentDatabase, ReportNameandPath, CurrentUserSecurityRole, ProductMode)
                    If FormRun.CanRun Then

                        FormRun.ShowDialog()
                    End If
                End Using
            Else
                ' Thrown only to reach the catch below; the message carries the full path that was
                ' requested.
                Throw New System.Exception("File does not exists: " + ReportNameandPath)
            End If


        Catch ex As Exception
            ' Errors are logged and swallowed here; callers get no result to inspect.
            LogError.Write(ex, "RunReport: " + ReportNameandPath)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a portrait report that stores a query string and query table name instead of
    ''' building bands from table descriptions. Only the styles, the header label and the script are
    ''' set up; no data bands or fields are added. If the path is non-empty, the layout is saved
    ''' there, replacing any existing file. On any exception the error is logged and the function
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function CreateReport(ByVal CurrentConnectionString As String, ByVal ReportType As ReportType, ByVal QueryTableName As String, ByVal QueryString As String, ByVal CurrentDatabase As String, ByVal ReportNameandPath As String, ByVal Description As String, ByVal Author As String, ByVal Security As Data.SecurityRoles, ByVal Category As String, ByVal ApplyOddEvenStyle As Boolean) As XtraReportACT
        Try
            Dim XTraReport As New XtraReportACT()
            XTraReport.ReportPath = ReportNameandPath
            XTraReport.CurrentDatabase = CurrentDatabase
            XTraReport.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
            XTraReport.Landscape = False
            XTraReport.ReportType = ReportType
            ' This overload always uses the Basic style set; labels elsewhere refer to the style
            ' names that InitStyles registers.
            Dim Style As ReportStyle = ReportStyle.Basic
            Report.InitStyles(XTraReport, Style)
            ' QueryLayout is cleared, while QueryString and QueryTableName carry the data source
            ' description for this kind of report.
            XTraReport.QueryLayout = String.Empty
            XTraReport.QueryString = QueryString
            XTraReport.QueryTableName = QueryTableName
            XTraReport.Description = Description
            XTraReport.Author = Author
            ' Stored as the text "FALSE", not as a Boolean.
            XTraReport.HideReportRunner = "FALSE"
            XTraReport.SecurityRole = Security
            XTraReport.Category = Category
            ' Both populate steps run before SaveLayout, so the report-name label text and the
            ' appended script are part of the saved file.
            Report.PopulateHeader(XTraReport, ReportNameandPath)
            Report.PopulateScript(XTraReport)

            If ReportNameandPath IsNot String.Empty Then
                ' FileMode.Create truncates an existing file of the same name, so an earlier
                ' layout at this path is overwritten; the stream is closed before the report is
                ' returned.
                Using fs As IO.FileStream = New IO.FileStream(ReportNameandPath, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    XTraReport.SaveLayout(fs)
                End Using
            End If
            ' The caller receives the same in-memory object that was just saved.
            Return XTraReport
        Catch ex As Exception
            ' Reaching this point returns Nothing, because there is no return statement after the
            ' Try block.
            LogError.Write(ex, "CreateReport")
        End Try

    End Function

    ''' <summary>
    ''' Forwards to the full multi-column overload with single-column settings: mode None,
    ''' across-then-down layout, a column count of 1, and -1 for both spacing and width.
    ''' </summary>
    Public Shared Function CreateReport(ByVal CurrentConnectionString As String, ByVal ReportType As ReportType, ByVal ScriptLanguage As ScriptLanguage, ByVal Landscape As Boolean, ByVal Style As ReportStyle, ByVal TableInformation As String, ByVal CurrentDatabase As String, ByVal ReportNameandPath As String, ByVal Description As String, ByVal Author As String, ByVal Security As Data.SecurityRoles, ByVal Category As String, ByVal CascadeStyle As Boolean, ByVal MultiColumnMode As Integer, ByVal ApplyOddEvenStyle As Boolean) As XtraReportACT

        ' The count of 1 matters later: InitParentFields and InitChildFields divide each column
        ' width by this count, so 1 keeps the full width for each field.
        Return CreateReport(CurrentConnectionString, ReportType, ScriptLanguage, Landscape, Style, TableInformation, CurrentDatabase, ReportNameandPath, Description, Author, Security, Category, CascadeStyle, DevExpress.XtraReports.UI.MultiColumnMode.None, DevExpress.XtraPrinting.ColumnLayout.AcrossThenDown, 1, -1, -1, ApplyOddEvenStyle)

    End Function

    ''' <summary>
    ''' Creates a report whose bands are generated from TableInformation, a string holding one or
    ''' more table descriptions separated by TableInfoClass.delimiterTable. The first description
    ''' becomes the master and fills the report's own detail band. Each following description
    ''' becomes a DetailReportBand bound to its Datamember; with CascadeStyle it is nested under the
    ''' previous one, and otherwise it is placed beside the others at the top level. The layout is
    ''' saved to ReportNameandPath when a path is given; on failure the error is logged and Nothing
    ''' is returned.
    ''' </summary>
    Public Shared Function CreateReport(ByVal CurrentConnectionString As String, ByVal ReportType As ReportType, ByVal ScriptLanguage As ScriptLanguage, ByVal Landscape As Boolean, ByVal Style As ReportStyle, ByVal TableInformation As String, ByVal CurrentDatabase As String, ByVal ReportNameandPath As String, ByVal Description As String, ByVal Author As String, ByVal Security As Data.SecurityRoles, ByVal Category As String, ByVal CascadeStyle As Boolean, ByVal MultiColumnMode As MultiColumnMode, ByVal MultiColumnLayout As DevExpress.XtraPrinting.ColumnLayout, ByVal MultiColumnCount As Integer, ByVal MultiColumnSpacing As Integer, ByVal MultiColumnWidth As Integer, ByVal ApplyOddEvenStyle As Boolean) As XtraReportACT
        Try
            Dim XTraReport As New XtraReportACT()
            XTraReport.ReportPath = ReportNameandPath
            XTraReport.CurrentDatabase = CurrentDatabase
            XTraReport.ScriptLanguage = ScriptLanguage
            XTraReport.Landscape = Landscape
            XTraReport.ReportType = ReportType
            ' Styles are registered before any band or label is created, because labels hold only
            ' style names and those names refer to entries in this style sheet.
            Report.InitStyles(XTraReport, Style)
            ' ReportDataSet keeps the raw description string on the report, and the split below
            ' reads it back from there.
            XTraReport.ReportDataSet = TableInformation
            XTraReport.Description = Description
            XTraReport.Author = Author
            XTraReport.HideReportRunner = "FALSE"
            XTraReport.SecurityRole = Security
            XTraReport.Category = Category
            Report.PopulateHeader(XTraReport, ReportNameandPath)
            Report.PopulateScript(XTraReport)

            ' Left offset where the next child band's fields start; it stays 0 until the master
            ' table's column count is known.
            Dim LeftPos As Integer = 0
            ' When cascading, this holds the DetailReportBand returned by the last InitChildBand
            ' call; Nothing means the next child band is added at the report's top level.
            Dim ParentBand As Band = Nothing
            Dim IsMaster As Boolean = True
            ' Set to "MasterTable.FirstColumn" from the master description and handed only to the
            ' first child band, which binds it as the Bookmark of that band's first header label;
            ' it is cleared after that first child.
            Dim FirstTableDataMember As String = String.Empty
            Dim ds As New DataSet(CurrentDatabase)
            ' Each element is one table description, which TableInfoClass parses into TableName,
            ' Columns, ColumnsGrouped, ColumnsSorted, Datamember and ConnectionString.
            Dim _Table() As String = XTraReport.ReportDataSet.Split(TableInfoClass.delimiterTable)
            Dim TableInfo As TableInfoClass

            ' Order matters: index 0 must be the master table, since child widths and offsets are
            ' computed from the LeftPos it sets.
            For idxTable As Integer = 0 To _Table.Length - 1
                TableInfo = New TableInfoClass(_Table(idxTable))
                If _Table.Length = 1 Then
                End If
                ' Besides its bands, the master table also sets the report Bookmark and the
                ' bookmark data member used by the first child band.
                If idxTable = 0 Then
                    If IsMaster Then
                        XTraReport.Bookmark = TableInfo.TableName
                        ' Only the first name in the comma-separated Columns list is used; for
                        ' Columns "OrderID,Date" on table Orders this gives "Orders.OrderID".
                        FirstTableDataMember = TableInfo.TableName + "." + TableInfo.Columns.Split(",")(0)
                    End If
                    ' Must run before InitParentFields and the width calculation, because it fixes
                    ' the 75-unit margins and makes sure a detail band exists for the field
                    ' labels.
                    Report.InitParentBand(TableInfo.TableName, XTraReport, MultiColumnMode, MultiColumnLayout, MultiColumnCount, MultiColumnSpacing, MultiColumnWidth, ApplyOddEvenStyle)
                    ' "ACTLOGON" marks a table that uses the caller's connection; any other value
                    ' replaces the connection string. Because the parameter variable itself is
                    ' overwritten, later tables marked "ACTLOGON" keep using this replacement.
                    If TableInfo.ConnectionString <> "ACTLOGON" Then
                        CurrentConnectionString = TableInfo.ConnectionString
                    End If
                    ' For the parent band the multi-column count is passed as ColumnCount, so each
                    ' field gets its share of the printable width divided by that count.
                    Report.InitParentFields(CurrentConnectionString, TableInfo.TableName, TableInfo.Columns, TableInfo.ColumnsGrouped, TableInfo.ColumnsSorted, MultiColumnCount, XTraReport, ApplyOddEvenStyle)
                    ' Width per master column, capped at 150, which becomes the starting indent of
                    ' the first child band. Example: with a page width of 850 the printable width
                    ' is 850 - 75 - 75 = 700; three columns give 233.3, which rounds to 233 on
                    ' conversion to Integer and is then capped to 150.
                    LeftPos = (XTraReport.PageWidth - XTraReport.Margins.Left - XTraReport.Margins.Right) / TableInfo.Columns.Split(",").Length
                    If LeftPos > 150 Then
                        LeftPos = 150
                    End If
                Else
                    ' The returned band becomes the container for this table's fields; with
                    ' cascading it is also the parent of the next child band.
                    ParentBand = Report.InitChildBand(TableInfo.TableName, TableInfo.Datamember, XTraReport, ParentBand)
                    If TableInfo.ConnectionString <> "ACTLOGON" Then
                        CurrentConnectionString = TableInfo.ConnectionString
                    End If
                    ' LeftPos indents the child fields to the right of the master area;
                    ' FirstTableDataMember is non-empty only on the first pass through this
                    ' branch.
                    Report.InitChildFields(CurrentConnectionString, TableInfo.TableName, TableInfo.Datamember, TableInfo.Columns, TableInfo.ColumnsGrouped, TableInfo.ColumnsSorted, XTraReport, ParentBand, LeftPos, MultiColumnCount, FirstTableDataMember, ApplyOddEvenStyle)
                    FirstTableDataMember = String.Empty
                    ' Without cascading, every child band is a top-level sibling and all of them
                    ' start at the same LeftPos.
                    If Not CascadeStyle Then
                        ParentBand = Nothing
                    Else
                        ' In cascade mode the next child starts further right by this table's
                        ' per-column width, capped at 150. Example: printable width 700, LeftPos
                        ' 150 and two columns give (700 - 150) / 2 = 275, which is capped to 150,
                        ' so LeftPos becomes 300 for the next nested band.
                        Dim NewLeftPos As Integer = (XTraReport.PageWidth - XTraReport.Margins.Left - XTraReport.Margins.Right - LeftPos) / TableInfo.Columns.Split(",").Length
                        If NewLeftPos > 150 Then
                            NewLeftPos = 150
                        End If
                        LeftPos = LeftPos + NewLeftPos
                    End If
                End If

            Next

            ' Same save step as in the query-based overload: the file is created, or overwritten,
            ' at the path.
            If ReportNameandPath IsNot String.Empty Then
                Using fs As IO.FileStream = New IO.FileStream(ReportNameandPath, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    XTraReport.SaveLayout(fs)
                End Using
            End If
            Return XTraReport

        Catch ex As Exception
            LogError.Write(ex, "CreateReport")
        End Try
    End Function

    ''' <summary>
    ''' Prepares the master area. It sets 75-unit left and right margins, reuses the first existing
    ''' detail band or creates one, names it after the master table, applies parent odd/even styles
    ''' when asked, and adds a new report header band. Multi-column settings are copied onto the
    ''' detail band only when the mode is not None. Exceptions are logged under the name
    ''' "InitMasterBand".
    ''' </summary>
    Public Shared Sub InitParentBand(ByVal MasterBandName As String, ByVal Report As XtraReportACT, ByVal MultiColumnMode As MultiColumnMode, ByVal MultiColumnLayout As DevExpress.XtraPrinting.ColumnLayout, ByVal MultiColumnCount As Integer, ByVal MultiColumnSpacing As Integer, ByVal MultiColumnWidth As Integer, ByVal ApplyOddEvenStyle As Boolean)
        Try
            Report.Margins.Left = 75
            Report.Margins.Right = 75
            Dim IsNewBand As Boolean = False
            Dim myBandDetail As DetailBand
            ' DetailBandList also searches inside DetailReportBands, so a nested detail band
            ' counts too; the first one found is reused instead of a second detail band being
            ' added.
            If DetailBandList(Report).Count = 0 Then
                myBandDetail = New DetailBand()
                IsNewBand = True
            Else
                myBandDetail = DetailBandList(Report)(0)  'Suports only one detail band, For multiple Detail bands, you should create several XtraReports. 
                IsNewBand = False
            End If
            ' Height and name are also set on a reused band, so its previous name is replaced with
            ' "<table>_detail".
            myBandDetail.Height = 20
            myBandDetail.Name = MasterBandName + "_detail"
            If ApplyOddEvenStyle Then
                myBandDetail.StyleName = "StyleParentRow"
                myBandDetail.OddStyleName = "StyleParentOdd"
                myBandDetail.EvenStyleName = "StyleParentEven"
            End If

            ' A report header band is created on every call; a new detail band is added alongside
            ' it only when one was created, since a reused band is already in the report.
            Dim myBandHeader As New ReportHeaderBand
            myBandHeader.Height = 20
            myBandHeader.Name = MasterBandName + "_header"

            ' With mode None, the count, spacing and width values (-1 from the short overload) are
            ' never applied.
            If MultiColumnMode <> DevExpress.XtraReports.UI.MultiColumnMode.None Then
                myBandDetail.MultiColumn.ColumnCount = MultiColumnCount
                myBandDetail.MultiColumn.ColumnSpacing = MultiColumnSpacing
                myBandDetail.MultiColumn.ColumnWidth = MultiColumnWidth
                myBandDetail.MultiColumn.Layout = MultiColumnLayout
                myBandDetail.MultiColumn.Mode = MultiColumnMode
            End If

            If IsNewBand Then
                Report.Bands.AddRange(New Band() {myBandDetail, myBandHeader})
            Else
                Report.Bands.AddRange(New Band() {myBandHeader})
            End If


        Catch ex As Exception
            LogError.Write(ex, "InitMasterBand")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a DetailReportBand named after the table and bound to DataMember, holding a detail
    ''' band at index 0 and a group header at index 1. It is nested inside reportBandParent when one
    ''' is given, otherwise added directly to the report, and returned so fields can be added to it.
    ''' On failure the error is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function InitChildBand(ByVal DetailsBandName As String, ByVal DataMember As String, ByVal Report As XtraReportACT, ByVal reportBandParent As Band) As Band
        Try
            Dim myBandDetailChild As New DetailReportBand()
            myBandDetailChild.Name = DetailsBandName
            myBandDetailChild.DataMember = DataMember
            ' A child band with empty data produces no output.
            myBandDetailChild.PrintOnEmptyDataSource = False

            Dim myChildDetailBandDetail As New DetailBand()
            myChildDetailBandDetail.Name = DetailsBandName + "_details"
            myChildDetailBandDetail.HeightF = 20

            Dim myChildDetailBandHeader As New GroupHeaderBand()
            myChildDetailBandHeader.Name = DetailsBandName + "_header"
            myChildDetailBandHeader.HeightF = 20

            ' Other code relies on this order: AddColumnLabel and InitChildFields use Bands(0) as
            ' the detail band, and AddColumnLabelHeader uses Bands(1) as the header.
            myBandDetailChild.Bands.AddRange(New Band() {myChildDetailBandDetail, myChildDetailBandHeader})

            ' reportBandParent must be a DetailReportBand, as returned by an earlier call; the
            ' cast throws for any other band type, and the error is logged.
            If Not reportBandParent Is Nothing Then
                CType(reportBandParent, DevExpress.XtraReports.UI.DetailReportBand).Bands.Add(myBandDetailChild)
            Else
                Report.Bands.AddRange(New Band() {myBandDetailChild})
            End If

            Return myBandDetailChild
        Catch ex As Exception
            LogError.Write(ex, "InitDetailBand")
        End Try
    End Function

    ''' <summary>
    ''' Fills the master area. It adds one page-header caption and one detail value for each entry
    ''' in Columns, ascending sort fields on the report's detail band for ColumnsSorted, and a
    ''' report-level group header with a full-width bound label for each entry in ColumnsGrouped.
    ''' Each list is comma-separated, and an empty string skips that step. Errors are logged under
    ''' "InitMasterBand".
    ''' </summary>
    Public Shared Sub InitParentFields(ByVal ConnectionString As String, ByVal TableName As String, ByVal Columns As String, ByVal ColumnsGrouped As String, ByVal ColumnsSorted As String, ByVal ColumnCount As Integer, ByVal Report As XtraReportACT, ByVal OddEven As Boolean)
        Try
            If Columns <> String.Empty Then           'If columns to process are not empty
                Dim i As Integer = 0
                Dim Column As String
                ' The printable width is shared equally among the columns and then divided by
                ' ColumnCount. Example: printable width 700, four columns and ColumnCount 1 give
                ' 175 per column; with ColumnCount 2 the result is 87.5, which rounds to 88.
                Dim ColumnWidth As Integer = (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) / Columns.Split(CChar(",")).Length / ColumnCount
                For Each Column In Columns.Split(CChar(","))
                    AddColumnAndHeader(ConnectionString, Report, TableName, Column, ColumnWidth, i, False, False)
                    ' i is the running left edge, so in the example above the columns sit at 0,
                    ' 175, 350 and 525.
                    i += ColumnWidth
                Next
            End If

            If ColumnsSorted <> String.Empty Then   'Columns Sorted
                ' Indexing Bands by BandKind.Detail returns the report's own detail band, the one
                ' InitParentBand created or reused.
                Dim myBand As DevExpress.XtraReports.UI.DetailBand = Report.Bands(BandKind.Detail)  'Parent Band
                Dim Column As String
                For Each Column In ColumnsSorted.Split(CChar(","))
                    ' Sort fields are added in list order, so the first name is the primary sort
                    ' key.
                    myBand.SortFields.Add(New GroupField(Column, XRColumnSortOrder.Ascending))
                Next

            End If

            ' Each grouped column gets its own GroupHeaderBand holding a single GroupField.
            If ColumnsGrouped <> String.Empty Then               'Grouped By first
                Dim Column As String
                For Each Column In ColumnsGrouped.Split(CChar(","))
                    Dim grGroupHeader As GroupHeaderBand
                    Dim grField As GroupField
                    Dim grLabel As XRLabel

                    grGroupHeader = New GroupHeaderBand()

                    grGroupHeader.HeightF = 20
                    ' Spaces are replaced with underscores in the band and label names built from
                    ' the column name.
                    grGroupHeader.Name = "groupheader_" & Column.Replace(" ", "_")
                    Report.Bands.Add(grGroupHeader)

                    grField = New GroupField(Column)
                    grGroupHeader.GroupFields.Add(grField)

                    grLabel = New XRLabel
                    ' The group label spans the full printable width starting at 0, independent of
                    ' the field column layout.
                    grLabel.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right
                    grLabel.LeftF = 0
                    grLabel.Name = Column.Replace(" ", "_")
                    grLabel.CanGrow = False
                    grLabel.WordWrap = False
                    If OddEven Then
                        grLabel.StyleName = "StyleParentRow"
                        grLabel.OddStyleName = "StyleParentOdd"
                        grLabel.EvenStyleName = "StyleParentEven"
                    End If
                    grLabel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    grLabel.BackColor = System.Drawing.Color.LightBlue

                    ' Bound to "Table.Column", so the header shows the current group value.
                    grLabel.DataBindings.AddRange(New XRBinding() { _
                        New XRBinding("Text", Nothing, TableName & "." & Column)})
                    grGroupHeader.Controls.Add(grLabel)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "InitMasterBand")
        End Try
    End Sub


    ''' <summary>
    ''' Fills a child DetailReportBand. It adds a header caption and a bound value for each entry in
    ''' Columns starting at posLeft, ascending sort fields on the band's inner detail band, and a
    ''' group header inside the DetailReportBand for each grouped column. Band must be the
    ''' DetailReportBand returned by InitChildBand. Errors are logged under "InitChildFields".
    ''' </summary>
    Public Shared Sub InitChildFields(ByVal ConnectionString As String, ByVal ChildTableName As String, ByVal DataMember As String, ByVal Columns As String, ByVal ColumnsGrouped As String, ByVal ColumnsSorted As String, ByVal Report As XtraReportACT, ByVal Band As Band, ByVal posLeft As Integer, ByVal ColumnCount As Integer, ByVal BookmarkDataMember As String, ByVal ApplyOddEvenStyle As Boolean)
        Try
            If Columns IsNot String.Empty Then 'If columns to process are not empty
                Dim ColumnWidth As Integer
                ' The space left of posLeft is removed before the width is shared. Example:
                ' printable width 700, posLeft 150, five columns and ColumnCount 1 give (700 -
                ' 150) / 5 = 110 per column.
                ColumnWidth = (Report.PageWidth - Report.Margins.Left - Report.Margins.Right - posLeft) / Columns.Split(CChar(",")).Length / ColumnCount
                Dim Column As String
                For Each Column In Columns.Split(CChar(","))
                    Dim label As New XRControl
                    ' The caption goes into the header band, Bands(1); BookmarkDataMember is
                    ' non-empty only for the first column of the first child band.
                    label = AddColumnLabelHeader(ConnectionString, Report, Band, DataMember + "." + Column, "Text", Column, ChildTableName, ColumnWidth, posLeft, False, False, BookmarkDataMember)
                    BookmarkDataMember = String.Empty 'Only for the first column
                    ' The value control goes into the inner detail band, Bands(0), and is bound to
                    ' "DataMember.Column"; the returned control is not used further.
                    label = AddColumnLabel(ConnectionString, Report, Band, DataMember + "." + Column, "Text", Column, ChildTableName, ColumnWidth, posLeft, False, False, String.Empty)
                    ' posLeft is passed ByVal, so advancing it here does not move the caller's
                    ' LeftPos.
                    posLeft += ColumnWidth
                Next
            End If

            If ColumnsSorted IsNot String.Empty Then   'Columns Sorted
                ' Bands(0) is the DetailBand that InitChildBand added first.
                Dim myBand As DevExpress.XtraReports.UI.DetailBand = DirectCast(CType(Band, DetailReportBand).Bands(0), DetailBand)  'Child Band
                Dim Column As String
                For Each Column In ColumnsSorted.Split(CChar(","))
                    myBand.SortFields.Add(New GroupField(Column, XRColumnSortOrder.Ascending))
                Next
            End If

            If ColumnsGrouped IsNot String.Empty Then               'Grouped By first
                Dim Column As String
                For Each Column In ColumnsGrouped.Split(CChar(","))
                    Dim grGroupHeader As GroupHeaderBand
                    Dim grField As GroupField
                    Dim grLabel As XRLabel

                    grGroupHeader = New GroupHeaderBand()

                    grGroupHeader.HeightF = 20
                    grGroupHeader.Name = "groupheader_" & Column.Replace(" ", "_")
                    ' Child group headers are placed inside the DetailReportBand after the detail
                    ' and header bands that InitChildBand added, so Bands(0) and Bands(1) keep
                    ' their meaning.
                    CType(Band, DevExpress.XtraReports.UI.DetailReportBand).Bands.Add(grGroupHeader)


                    grField = New GroupField(Column)
                    grGroupHeader.GroupFields.Add(grField)

                    grLabel = New XRLabel
                    grLabel.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right
                    grLabel.LeftF = 0
                    grLabel.Name = Column.Replace(" ", "_")
                    grLabel.CanGrow = False
                    grLabel.WordWrap = False
                    If ApplyOddEvenStyle Then
                        grLabel.StyleName = "StyleChildRow"
                        grLabel.OddStyleName = "StyleChildOdd"
                        grLabel.EvenStyleName = "StyleChildEven"
                    End If

                    grLabel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    grLabel.BackColor = System.Drawing.Color.LightBlue

                    ' The binding is built from ChildTableName rather than from DataMember.
                    grLabel.DataBindings.AddRange(New XRBinding() { _
                        New XRBinding("Text", Nothing, ChildTableName & "." & Column)})
                    grGroupHeader.Controls.Add(grLabel)
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "InitChildFields")
        End Try
    End Sub


    ''' <summary>
    ''' Adds eight named styles to the report's style sheet: header, row, odd and even for the
    ''' parent area, and the same four for child bands. Basic uses named system colors, while
    ''' Colorfull uses several RGB colors set through Color.FromArgb. For any other ReportStyle
    ''' value, all eight styles stay at their defaults and have no names.
    ''' </summary>
    Public Shared Sub InitStyles(ByVal Report As XtraReportACT, ByVal Style As ReportStyle)
        Dim xrCSparentHeader As New XRControlStyle()
        Dim xrCSparentRow As New XRControlStyle()
        Dim xrCSparentOdd As New XRControlStyle()
        Dim xrCSparentEven As New XRControlStyle()

        Dim xrCSchildHeader As New XRControlStyle()
        Dim xrCSchildRow As New XRControlStyle()
        Dim xrCSchildOdd As New XRControlStyle()
        Dim xrCSchildEven As New XRControlStyle()

        Select Case Style
            Case ReportStyle.Basic


                xrCSparentHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                xrCSparentHeader.ForeColor = Color.White
                xrCSparentHeader.BackColor = Color.LightGray
                xrCSparentHeader.StyleUsing.UseBackColor = True
                xrCSparentHeader.StyleUsing.UseBorders = False
                xrCSparentHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSparentHeader.BorderColor = Color.White
                xrCSparentHeader.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                ' The BorderSide values are separate flags, so adding them gives the same result
                ' as combining them with Or: all four sides.
                xrCSparentHeader.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSparentHeader.BorderWidth = 1
                xrCSparentHeader.Name = "StyleParentHeader"

                xrCSparentRow.BackColor = Color.WhiteSmoke
                xrCSparentRow.StyleUsing.UseBackColor = True
                xrCSparentRow.StyleUsing.UseBorders = False
                xrCSparentRow.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSparentRow.BorderColor = Color.White
                xrCSparentRow.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSparentRow.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSparentRow.BorderWidth = 1
                xrCSparentRow.Name = "StyleParentRow"

                xrCSparentOdd.BackColor = Color.White
                xrCSparentOdd.StyleUsing.UseBackColor = True
                xrCSparentOdd.StyleUsing.UseBorders = False
                xrCSparentOdd.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSparentOdd.BorderColor = Color.White
                xrCSparentOdd.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSparentOdd.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSparentOdd.BorderWidth = 1
                xrCSparentOdd.Name = "StyleParentOdd"

                xrCSparentEven.BackColor = Color.WhiteSmoke
                xrCSparentEven.StyleUsing.UseBackColor = True
                xrCSparentEven.StyleUsing.UseBorders = False
                xrCSparentEven.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSparentEven.BorderColor = Color.White
                xrCSparentEven.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSparentEven.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSparentEven.BorderWidth = 1
                xrCSparentEven.Name = "StyleParentEven"

                xrCSchildHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                xrCSchildHeader.ForeColor = Color.White
                xrCSchildHeader.BackColor = Color.LightGray
                xrCSchildHeader.StyleUsing.UseBackColor = True
                ' The child header, odd and even styles set UseBorders to True, while the parent
                ' styles and the child row style set it to False.
                xrCSchildHeader.StyleUsing.UseBorders = True
                xrCSchildHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSchildHeader.BorderColor = Color.White
                xrCSchildHeader.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSchildHeader.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSchildHeader.BorderWidth = 1
                xrCSchildHeader.Name = "StyleChildHeader"

                xrCSchildRow.BackColor = Color.WhiteSmoke
                xrCSchildRow.StyleUsing.UseBackColor = True
                xrCSchildRow.StyleUsing.UseBorders = False
                xrCSchildRow.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSchildRow.BorderColor = Color.LightGray
                xrCSchildRow.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSchildRow.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSchildRow.BorderWidth = 1
                xrCSchildRow.Name = "StyleChildRow"

                xrCSchildOdd.BackColor = Color.White
                xrCSchildOdd.StyleUsing.UseBackColor = True
                xrCSchildOdd.StyleUsing.UseBorders = True
                xrCSchildOdd.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSchildOdd.BorderColor = Color.LightGray
                xrCSchildOdd.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSchildOdd.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSchildOdd.BorderWidth = 1
                xrCSchildOdd.Name = "StyleChildOdd"

                xrCSchildEven.BackColor = Color.WhiteSmoke
                xrCSchildEven.StyleUsing.UseBackColor = True
                xrCSchildEven.StyleUsing.UseBorders = True
                xrCSchildEven.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSchildEven.BorderColor = Color.LightGray
                xrCSchildEven.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSchildEven.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSchildEven.BorderWidth = 1
                xrCSchildEven.Name = "StyleChildEven"
            ' Same eight style names with different colors; the names must match those in the
            ' Basic case, because labels refer to styles only by name.
            Case ReportStyle.Colorfull

                xrCSparentHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                xrCSparentHeader.ForeColor = Color.White
                xrCSparentHeader.BackColor = Color.FromArgb(84, 132, 213)
                xrCSparentHeader.StyleUsing.UseBackColor = True
                xrCSparentHeader.StyleUsing.UseBorders = False
                xrCSparentHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSparentHeader.BorderColor = Color.White
                xrCSparentHeader.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSparentHeader.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSparentHeader.BorderWidth = 1
                xrCSparentHeader.Name = "StyleParentHeader"

                xrCSparentRow.BackColor = Color.FromArgb(196, 220, 255)
                xrCSparentRow.StyleUsing.UseBackColor = True
                xrCSparentRow.StyleUsing.UseBorders = False
                xrCSparentRow.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSparentRow.BorderColor = Color.White
                xrCSparentRow.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSparentRow.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSparentRow.BorderWidth = 1
                xrCSparentRow.Name = "StyleParentRow"


                xrCSparentOdd.BackColor = Color.FromArgb(196, 220, 255)
                xrCSparentOdd.StyleUsing.UseBackColor = True
                xrCSparentOdd.StyleUsing.UseBorders = False
                xrCSparentOdd.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSparentOdd.BorderColor = Color.White
                xrCSparentOdd.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSparentOdd.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSparentOdd.BorderWidth = 1
                xrCSparentOdd.Name = "StyleParentOdd"

                xrCSparentEven.BackColor = Color.WhiteSmoke
                xrCSparentEven.StyleUsing.UseBackColor = True
                xrCSparentEven.StyleUsing.UseBorders = False
                xrCSparentEven.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSparentEven.BorderColor = Color.White
                xrCSparentEven.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSparentEven.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSparentEven.BorderWidth = 1

                xrCSparentEven.Name = "StyleParentEven"

                xrCSchildHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                xrCSchildHeader.ForeColor = Color.White
                xrCSchildHeader.BackColor = Color.FromArgb(244, 155, 24)
                xrCSchildHeader.StyleUsing.UseBackColor = True
                xrCSchildHeader.StyleUsing.UseBorders = True
                xrCSchildHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSchildHeader.BorderColor = Color.White
                xrCSchildHeader.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSchildHeader.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSchildHeader.BorderWidth = 1
                xrCSchildHeader.Name = "StyleChildHeader"

                xrCSchildRow.BackColor = Color.FromArgb(196, 220, 255)
                xrCSchildRow.StyleUsing.UseBackColor = True
                xrCSchildRow.StyleUsing.UseBorders = False
                xrCSchildRow.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSchildRow.BorderColor = Color.FromArgb(244, 155, 24)
                xrCSchildRow.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSchildRow.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSchildRow.BorderWidth = 1
                xrCSchildRow.Name = "StyleChildRow"

                xrCSchildOdd.BackColor = Color.FromArgb(255, 237, 196)
                xrCSchildOdd.StyleUsing.UseBackColor = True
                xrCSchildOdd.StyleUsing.UseBorders = True
                xrCSchildOdd.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSchildOdd.BorderColor = Color.FromArgb(244, 155, 24)
                xrCSchildOdd.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSchildOdd.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSchildOdd.BorderWidth = 1
                xrCSchildOdd.Name = "StyleChildOdd"

                xrCSchildEven.BackColor = Color.WhiteSmoke
                xrCSchildEven.StyleUsing.UseBackColor = True
                xrCSchildEven.StyleUsing.UseBorders = True
                xrCSchildEven.Padding = New DevExpress.XtraPrinting.PaddingInfo(5, 0, 0, 0)
                xrCSchildEven.BorderColor = Color.FromArgb(244, 155, 24)
                xrCSchildEven.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
                xrCSchildEven.Borders = DevExpress.XtraPrinting.BorderSide.Left + DevExpress.XtraPrinting.BorderSide.Top + DevExpress.XtraPrinting.BorderSide.Right + DevExpress.XtraPrinting.BorderSide.Bottom
                xrCSchildEven.BorderWidth = 1
                xrCSchildEven.Name = "StyleChildEven"
        End Select

        ' All eight styles are added even when the Select matched no case.
        Report.StyleSheet.AddRange(New XRControlStyle() {xrCSparentHeader, xrCSparentRow, xrCSparentOdd, xrCSparentEven, xrCSchildHeader, xrCSchildRow, xrCSchildOdd, xrCSchildEven})
    End Sub


    ''' <summary>
    ''' Adds one master column. It looks up the field's metadata by TableName and DataMember, puts a
    ''' caption with the display name in the page header band, and puts a bound control in the
    ''' report's detail band at the same left position and width. Memo fields get an XRRichText
    ''' bound to Rtf, and any other type gets an XRLabel bound to Text. If the lookup returns no
    ''' rows, nothing is added; errors are logged.
    ''' </summary>
    Public Shared Sub AddColumnAndHeader(ByVal ConnectionString As String, ByVal Report As DevExpress.XtraReports.UI.XtraReport, ByVal TableName As String, ByVal DataMember As String, ByVal ColumnWidth As Integer, ByVal Left As Integer, ByVal CanGrow As Boolean, ByVal WordWrap As Boolean)
        Try
            ' The metadata row supplies FUNCTIONCOLUMN, the column that is actually bound, and
            ' DISPLAYNAME, which is used for the caption and the control names.
            Dim dtFields As DataTable = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember)
            If dtFields.Rows.Count > 0 Then
                Dim FunctionColumn As String = dtFields.Rows(0)("FUNCTIONCOLUMN").ToString
                Dim DisplayName As String = dtFields.Rows(0)("DISPLAYNAME").ToString
                Dim xrHeader As New DevExpress.XtraReports.UI.XRLabel
                xrHeader.WidthF = ColumnWidth
                xrHeader.LeftF = Left
                ' Clamps the control to the printable width. Example: with printable width 700,
                ' Left 600 and width 140, 600 + 140 - 1 = 739 exceeds 700, so the width becomes
                ' 700 - 600 = 100.
                If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                    xrHeader.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                End If
                ' The caption text gets a leading space, and the names use the display name with
                ' spaces replaced by underscores.
                xrHeader.Name = "header_" & DisplayName.Replace(" ", "_")
                xrHeader.Text = " " & DisplayName
                xrHeader.CanGrow = CanGrow
                xrHeader.WordWrap = WordWrap
                xrHeader.StyleName = "StyleParentHeader"
                xrHeader.OddStyleName = "StyleParentHeader"
                xrHeader.EvenStyleName = "StyleParentHeader"
                ' The caption goes into the page header band, not the report header band that
                ' InitParentBand creates.
                Report.Bands(DevExpress.XtraReports.UI.BandKind.PageHeader).Controls.Add(xrHeader)
                ' The comparison ignores case, so "memo" or "MEMO" also selects the rich-text
                ' control.
                If dtFields.Rows(0)("ACTDATATYPE").ToString.ToUpper = "Memo".ToUpper Then
                    Dim xrLabelRTF As New DevExpress.XtraReports.UI.XRRichText
                    xrLabelRTF.WidthF = ColumnWidth
                    xrLabelRTF.LeftF = Left
                    If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                        xrLabelRTF.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                    End If
                    xrLabelRTF.Name = DisplayName.Replace(" ", "_")
                    xrLabelRTF.CanGrow = CanGrow
                    xrLabelRTF.WordWrap = WordWrap
                    xrLabelRTF.StyleName = "StyleParentRow"
                    xrLabelRTF.OddStyleName = "StyleParentRow"
                    xrLabelRTF.EvenStyleName = "StyleParentRow"
                    xrLabelRTF.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    xrLabelRTF.BorderColor = Color.Gray
                    ' Bound to TableName and the metadata FUNCTIONCOLUMN, which may differ from
                    ' the DataMember name that was requested.
                    xrLabelRTF.DataBindings.AddRange(New XRBinding() { _
                             New XRBinding("Rtf", Nothing, TableName & "." & FunctionColumn)})
                    Report.Bands(DevExpress.XtraReports.UI.BandKind.Detail).Controls.Add(xrLabelRTF)
                Else
                    Dim xrLabel As New DevExpress.XtraReports.UI.XRLabel
                    xrLabel.WidthF = ColumnWidth
                    xrLabel.LeftF = Left
                    If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                        xrLabel.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                    End If
                    xrLabel.Name = DisplayName.Replace(" ", "_")
                    xrLabel.CanGrow = CanGrow
                    xrLabel.WordWrap = WordWrap
                    xrLabel.StyleName = "StyleParentRow"
                    xrLabel.OddStyleName = "StyleParentRow"
                    xrLabel.EvenStyleName = "StyleParentRow"
                    xrLabel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    xrLabel.BorderColor = Color.Gray
                    xrLabel.DataBindings.AddRange(New XRBinding() { _
                             New XRBinding("Text", Nothing, TableName & "." & FunctionColumn)})
                    If dtFields.Rows(0)("ACTDATATYPE").ToString = "Date" Then

                    End If

                    ' This detail band is the one InitParentBand created or reused.
                    Report.Bands(DevExpress.XtraReports.UI.BandKind.Detail).Controls.Add(xrLabel)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "AddColumnAndHeader")
        End Try

    End Sub

    ''' <summary>
    ''' Creates a child caption label at Left with the given width, clamped to the printable width,
    ''' and adds it to Bands(1) of the DetailReportBand, which is the header that InitChildBand
    ''' created. The label also gets a Bookmark binding only when BookmarkDataMember is given.
    ''' Returns the label, or Nothing after logging an error.
    ''' </summary>
    Public Shared Function AddColumnLabelHeader(ByVal ConnectionString As String, ByVal Report As DevExpress.XtraReports.UI.XtraReport, ByVal ReportBand As DevExpress.XtraReports.UI.Band, ByVal DataMember As String, ByVal PropertyName As String, ByVal HeaderText As String, ByVal TableName As String, ByVal ColumnWidth As Integer, ByVal Left As Integer, ByVal CanGrow As Boolean, ByVal WordWrap As Boolean, ByVal BookmarkDataMember As String) As XRLabel
        Try

            Dim xrHeader As New DevExpress.XtraReports.UI.XRLabel
            xrHeader.WidthF = ColumnWidth
            xrHeader.LeftF = Left
            If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                xrHeader.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
            End If
            ' HeaderText is the raw column name from the table description, not a display name
            ' from metadata.
            xrHeader.Name = "header_" & HeaderText.Replace(" ", "_")
            xrHeader.Text = " " & HeaderText
            xrHeader.CanGrow = CanGrow
            xrHeader.WordWrap = WordWrap
            xrHeader.StyleName = "StyleChildHeader"
            xrHeader.OddStyleName = "StyleChildHeader"
            xrHeader.EvenStyleName = "StyleChildHeader"
            xrHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleJustify
            ' If ReportBand is not a DetailReportBand, this cast throws and the error is logged.
            CType(ReportBand, DevExpress.XtraReports.UI.DetailReportBand).Bands(1).Controls.Add(xrHeader)
            If BookmarkDataMember IsNot String.Empty Then
                xrHeader.DataBindings.AddRange(New XRBinding() { _
                             New XRBinding("Bookmark", Nothing, BookmarkDataMember)})
            End If
            Return xrHeader
        Catch ex As Exception
            LogError.Write(ex, "AddColumn")
        End Try
    End Function

    ''' <summary>
    ''' Creates the bound value control for a child column: a rich-text control bound to Rtf for
    ''' Memo fields, and otherwise a label bound to PropertyName. It is placed at Left, with its
    ''' width clamped, in Bands(0) of the DetailReportBand. Returns the control, or Nothing when no
    ''' metadata row is found or an error was logged.
    ''' </summary>
    Public Shared Function AddColumnLabel(ByVal ConnectionString As String, ByVal Report As DevExpress.XtraReports.UI.XtraReport, ByVal ReportBand As DevExpress.XtraReports.UI.Band, ByVal DataMember As String, ByVal PropertyName As String, ByVal HeaderText As String, ByVal TableName As String, ByVal ColumnWidth As Integer, ByVal Left As Integer, ByVal CanGrow As Boolean, ByVal WordWrap As Boolean, ByVal BookmarkDataMember As String) As XRControl
        Try
            ' DataMember arrives in the form "Member.Column".
            Dim dtFields As DataTable = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember)
            If dtFields.Rows.Count = 0 Then
                ' Retries with only the text after the last dot; for example,
                ' "Orders.Customer.Name" is retried as "Name".
                If Not DataMember.IndexOf(".") = -1 Then
                    dtFields = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember.Substring(DataMember.LastIndexOf(".") + 1))
                End If
            End If
            If dtFields.Rows.Count > 0 Then
                Dim FunctionColumn As String = dtFields.Rows(0)("FUNCTIONCOLUMN").ToString
                Dim DisplayName As String = dtFields.Rows(0)("DISPLAYNAME").ToString
                ' Case-insensitive check, as in AddColumnAndHeader.
                If dtFields.Rows(0)("ACTDATATYPE").ToString.ToUpper = "Memo".ToUpper Then
                    Dim xrLabelRTF As New DevExpress.XtraReports.UI.XRRichText
                    xrLabelRTF.WidthF = ColumnWidth
                    xrLabelRTF.LeftF = Left
                    If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                        xrLabelRTF.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                    End If
                    xrLabelRTF.CanGrow = CanGrow
                    xrLabelRTF.WordWrap = WordWrap
                    ' The name combines the column and the table, so the same column name in two
                    ' child tables gives two different control names.
                    xrLabelRTF.Name = HeaderText.Replace(" ", "_") & "_" & TableName
                    xrLabelRTF.StyleName = "StyleChildRow"
                    xrLabelRTF.OddStyleName = "StyleChildOdd"
                    xrLabelRTF.EvenStyleName = "StyleChildEven"
                    xrLabelRTF.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    ' Unlike the master version, this binding uses the full DataMember passed in,
                    ' not the metadata FUNCTIONCOLUMN.
                    xrLabelRTF.DataBindings.AddRange(New XRBinding() { _
                             New XRBinding("Rtf", Nothing, DataMember)})
                    If BookmarkDataMember IsNot String.Empty Then
                        xrLabelRTF.DataBindings.AddRange(New XRBinding() { _
                                 New XRBinding("Bookmark", Nothing, BookmarkDataMember)})

                    End If
                    ' Bands(0) is the inner DetailBand, so values print once per child row.
                    CType(ReportBand, DevExpress.XtraReports.UI.DetailReportBand).Bands(0).Controls.Add(xrLabelRTF)
                    Return xrLabelRTF
                Else
                    Dim xrLabel As New DevExpress.XtraReports.UI.XRLabel
                    xrLabel.WidthF = ColumnWidth
                    xrLabel.LeftF = Left
                    If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                        xrLabel.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                    End If
                    xrLabel.CanGrow = CanGrow
                    xrLabel.WordWrap = WordWrap
                    xrLabel.Name = HeaderText.Replace(" ", "_") & "_" & TableName
                    xrLabel.StyleName = "StyleChildRow"
                    xrLabel.OddStyleName = "StyleChildOdd"
                    xrLabel.EvenStyleName = "StyleChildEven"
                    xrLabel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    xrLabel.DataBindings.AddRange(New XRBinding() { _
                             New XRBinding(PropertyName, Nothing, DataMember)})
                    If BookmarkDataMember IsNot String.Empty Then
                        xrLabel.DataBindings.AddRange(New XRBinding() { _
                                 New XRBinding("Bookmark", Nothing, BookmarkDataMember)})

                    End If
                    CType(ReportBand, DevExpress.XtraReports.UI.DetailReportBand).Bands(0).Controls.Add(xrLabel)
                    Return xrLabel
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "AddColumn")
        End Try
    End Function


    ''' <summary>
    ''' Finds the control named "xrlblReportName", searching nested controls as well, and sets its
    ''' text to the value Computer.JustFileNameNoExt returns for the path; nothing happens if no
    ''' such control exists. Declared without a return type, so it returns Object and the True is
    ''' boxed. Exceptions propagate to the caller.
    ''' </summary>
    Public Shared Function PopulateHeader(ByVal Report As XtraReportACT, ByVal ReportNameandPath As String)
        Try
            Dim xrLabel As DevExpress.XtraReports.UI.XRLabel = Report.FindControl("xrlblReportName", True)
            If xrLabel IsNot Nothing Then
                xrLabel.Text = Computer.JustFileNameNoExt(ReportNameandPath)
            End If
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Appends a BeforePrint handler named xrLabel1_BeforePrint to ScriptsSource, written in VB or
    ''' C# to match the report's ScriptLanguage, which sets the sender's text from Data.GetMyRecord;
    ''' JScript adds nothing. Each call appends the handler again, so it must run only once per
    ''' report. Returns True as Object; exceptions propagate.
    ''' </summary>
    Public Shared Function PopulateScript(ByVal Report As XtraReportACT)
        Try
            Select Case Report.ScriptLanguage
                Case DevExpress.XtraReports.ScriptLanguage.VisualBasic
                    Report.ScriptsSource = Report.ScriptsSource + "Private Sub xrLabel1_BeforePrint(ByVal sender As Object,ByVal e As System.Drawing.Printing.PrintEventArgs)" & vbCrLf & _
                         "     ' This script populates the [MyRecord] fields" & vbCrLf & _
                         "     sender.text = Gallanex.Common.Reporting.Data.GetMyRecord(sender,e)" & vbCrLf & _
                         "End Sub"
                Case DevExpress.XtraReports.ScriptLanguage.CSharp
                    Report.ScriptsSource = Report.ScriptsSource + "private void xrLabel1_BeforePrint(object sender, System.Drawing.Printing.PrintEventArgs e) {" & vbCrLf & _
                                                      "        XRLabel label = (XRLabel)sender; " & vbCrLf & _
                                                      "        label.Text = Gallanex.Common.Reporting.Data.GetMyRecord(sender,e); }"
                Case DevExpress.XtraReports.ScriptLanguage.JScript
            End Select
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns every DetailBand in the report in band order, both top-level bands and those nested
    ''' at any depth inside DetailReportBands. If an error occurs partway through, the error is
    ''' logged and the bands found so far are returned.
    ''' </summary>
    Public Shared Function DetailBandList(ByVal Report As XtraReportACT) As List(Of DevExpress.XtraReports.UI.DetailBand)
        Dim DetailBands As New List(Of DetailBand)

        Try
            For x As Integer = 0 To Report.Bands.Count - 1
                If TypeOf (Report.Bands(x)) Is DetailBand Then
                    DetailBands.Add(CType(Report.Bands(x), DevExpress.XtraReports.UI.DetailBand))
                End If
                ' Checked separately from the DetailBand test so that detail bands nested inside
                ' DetailReportBands are collected too.
                If TypeOf (Report.Bands(x)) Is DetailReportBand Then
                    GetBandsRecursive(TryCast(Report.Bands(x), DevExpress.XtraReports.UI.DetailReportBand), DetailBands)
                End If

            Next x

            Return DetailBands
        Catch ex As Exception
            LogError.Write(ex, "GetBands")
        End Try
        Return DetailBands
    End Function

    ''' <summary>
    ''' Depth-first helper for DetailBandList: adds each DetailBand in db and recurses into each
    ''' nested DetailReportBand, appending to the same list.
    ''' </summary>
    Public Shared Sub GetBandsRecursive(ByVal db As DevExpress.XtraReports.UI.DetailReportBand, ByRef bandsList As List(Of DevExpress.XtraReports.UI.DetailBand))
        Try
            For i As Integer = 0 To db.Bands.Count - 1
                If TypeOf (db.Bands(i)) Is DetailBand Then
                    bandsList.Add(db.Bands(i))
                ElseIf TypeOf (db.Bands(i)) Is DetailReportBand Then
                    GetBandsRecursive(TryCast(db.Bands(i), DevExpress.XtraReports.UI.DetailReportBand), bandsList)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "GetBands")
        End Try
    End Sub


    ''' <summary>
    ''' Shows a marquee-style progress form titled "Opening report." as a modal dialog that blocks
    ''' the calling thread until the form closes. Each setup step first checks that the current
    ''' thread is still in the Running state, and the method exits early once an abort is pending. A
    ''' ThreadAbortException or any other error hides and closes the form, and Finally disposes it
    ''' on every path.
    ''' </summary>
    Public Shared Sub ShowContinuousProgressBar()
        Dim TheForm As New frmProgressBar
        Try
            ' The whole setup is skipped unless the thread is in the Running state.
            If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then

                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    TheForm.ProgressBar1.Style = ProgressBarStyle.Marquee
                End If

                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    TheForm.Text = "Opening report."
                End If

                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    TheForm.ProgressBar1.MarqueeAnimationSpeed = 40
                End If

                ' This abort check comes right before the blocking ShowDialog, so an abort
                ' requested during setup ends the method without showing the form.
                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Aborted Or Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.AbortRequested Then

                    Exit Sub
                End If

                If Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    ' Execution blocks here until the form closes or the thread is aborted.
                    TheForm.ShowDialog()
                End If
            End If

        Catch tAbort As System.Threading.ThreadAbortException
            ' Hide and Close are attempted only while the form is not yet disposed; the runtime
            ' raises the ThreadAbortException again when this catch ends, and the Finally block
            ' still disposes the form.
            If TheForm.IsDisposed = False Then
                TheForm.Hide()
                TheForm.Close()
            End If
        Catch ex As System.Exception
            ' Any other error is swallowed after the form is hidden and closed.
            If TheForm.IsDisposed = False Then
                TheForm.Hide()
                TheForm.Close()
            End If
        Finally
            ' Runs on every path, including the early Exit Sub.
            TheForm.Dispose()
        End Try
    End Sub

End Class
