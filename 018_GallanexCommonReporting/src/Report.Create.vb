Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting

' Report.CreateReport, joined from 019's Report.vb (the built Report class had no copy): a new empty
' report from a query, and a report built from the wizard's table information.
Partial Public Class Report


    Public Shared Function CreateReport(ByVal CurrentConnectionString As String,
                                        ByVal ReportType As ExportOptions.ReportType,
                                        ByVal QueryTableName As String,
                                        ByVal QueryString As String,
                                        ByVal CurrentDatabase As String,
                                        ByVal ReportNameandPath As String,
                                        ByVal Description As String,
                                        ByVal Author As String,
                                        ByVal Security As Data.SecurityRoles,
                                        ByVal Category As String,
                                        ByVal ApplyOddEvenStyle As Boolean) As Gallanex.ReportDesigner.XtraReportACT

        ' Builds a query-based report in the Basic style, portrait, with a Visual Basic script
        ' stub, and saves its layout when a path is given. Returns Nothing after logging on any
        ' error.
        Try


            'Create the report
            Dim myReport As New Gallanex.ReportDesigner.XtraReportACT
            myReport.ReportPath = ReportNameandPath
            myReport.CurrentDatabase = CurrentDatabase
            myReport.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
            myReport.Landscape = False
            myReport.ReportType = ReportType

            InitStyles(myReport, ExportOptions.ReportStyle.Basic)
            myReport.QueryLayout = String.Empty
            myReport.QueryString = QueryString
            myReport.QueryTableName = QueryTableName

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

            PopulateHeader(myReport, ReportNameandPath)
            PopulateScript(myReport)

            If Not ReportNameandPath Is String.Empty Then
                ' FileMode.Create truncates any existing layout at this path.
                Using layoutStream As IO.FileStream = New IO.FileStream(ReportNameandPath, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    myReport.SaveLayout(layoutStream)
                End Using
            End If

            Return myReport
        Catch ex As Exception
            LogError.Write(ex, "CreateReport")
        End Try


        Return Nothing
    End Function

    Public Shared Function CreateReport(ByVal CurrentConnectionString As String,
                                        ByVal ReportType As ExportOptions.ReportType,
                                        ByVal ScriptLanguage As DevExpress.XtraReports.ScriptLanguage,
                                        ByVal Landscape As Boolean,
                                        ByVal Style As ExportOptions.ReportStyle,
                                        ByVal TableInformation As String,
                                        ByVal CurrentDatabase As String,
                                        ByVal ReportNameandPath As String,
                                        ByVal Description As String,
                                        ByVal Author As String,
                                        ByVal Security As Data.SecurityRoles,
                                        ByVal Category As String,
                                        ByVal CascadeStyle As Boolean,
                                        ByVal MultiColumnMode As Integer,
                                        ByVal ApplyOddEvenStyle As Boolean) As Gallanex.ReportDesigner.XtraReportACT

        ' Multi-column stays off here: mode None, one column, and -1 for spacing and width. The
        ' count of 1 leaves the width division in InitParentFields unchanged.
        Return CreateReport(CurrentConnectionString, ReportType, ScriptLanguage, Landscape, Style, TableInformation, CurrentDatabase, ReportNameandPath, Description, Author, Security, Category, CascadeStyle, DevExpress.XtraReports.UI.MultiColumnMode.None, ColumnLayout.AcrossThenDown, 1, -1, -1, ApplyOddEvenStyle)
    End Function

    Public Shared Function CreateReport(ByVal CurrentConnectionString As String,
                                        ByVal ReportType As ExportOptions.ReportType,
                                        ByVal ScriptLanguage As DevExpress.XtraReports.ScriptLanguage,
                                        ByVal Landscape As Boolean,
                                        ByVal Style As ExportOptions.ReportStyle,
                                        ByVal TableInformation As String,
                                        ByVal CurrentDatabase As String,
                                        ByVal ReportNameandPath As String,
                                        ByVal Description As String,
                                        ByVal Author As String,
                                        ByVal Security As Data.SecurityRoles,
                                        ByVal Category As String,
                                        ByVal CascadeStyle As Boolean,
                                        ByVal MultiColumnMode As MultiColumnMode,
                                        ByVal MultiColumnLayout As ColumnLayout,
                                        ByVal MultiColumnCount As Integer,
                                        ByVal MultiColumnSpacing As Integer,
                                        ByVal MultiColumnWidth As Integer,
                                        ByVal ApplyOddEvenStyle As Boolean) As Gallanex.ReportDesigner.XtraReportACT

        ' Builds a master-detail report from TableInformation. The first table entry becomes the
        ' parent detail band, and each later entry a child DetailReportBand. Returns Nothing after
        ' logging on any error; the layout is saved only when a path is given.
        Try


            'Create the report
            Dim myReport As New Gallanex.ReportDesigner.XtraReportACT
            myReport.ReportPath = ReportNameandPath
            myReport.CurrentDatabase = CurrentDatabase
            myReport.ScriptLanguage = ScriptLanguage
            myReport.Landscape = Landscape
            myReport.ReportType = ReportType

            InitStyles(myReport, Style)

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

            PopulateHeader(myReport, ReportNameandPath)
            PopulateScript(myReport)

            'Parctially half the report
            Dim PosLeft As Integer = 0

            'Start this off with a null value
            Dim ChildBand As DevExpress.XtraReports.UI.Band = Nothing

            Dim BookmarkDataMember As Boolean = True
            Dim BookMarkText As String = String.Empty

            Dim mydataset As New DataSet(CurrentDatabase)

            ' Each entry is parsed by TableInfoClass; a single entry yields a parent-only report.
            Dim tablePaths As String() = myReport.ReportDataSet.Split(TableInfoClass.delimiterTable)
            For tableIndex As Integer = 0 To tablePaths.Length - 1
                Dim itable As New TableInfoClass(tablePaths(tableIndex))

                If tablePaths.Length = 1 Then
                End If

                If tableIndex = 0 Then
                    If BookmarkDataMember Then
                        ' The report bookmark uses the first table's name, and the first child
                        ' header is bookmarked by that table's first column.
                        myReport.Bookmark = itable.TableName
                        BookMarkText = itable.TableName & "." & itable.Columns.Split(",")(0)
                    End If

                    ' InitParentBand sets both margins to 75, so every width computed after it
                    ' uses those margins.
                    InitParentBand(itable.TableName, myReport, MultiColumnMode, MultiColumnLayout, MultiColumnCount, MultiColumnSpacing, MultiColumnWidth, ApplyOddEvenStyle)

                    'Get the data source
                    If Not itable.ConnectionString = "ACTLOGON" Then
                        ' Any connection string other than the ACTLOGON marker replaces the
                        ' current one and stays in effect for the following tables.
                        CurrentConnectionString = itable.ConnectionString
                    End If

                    ' After this call, PosLeft becomes one parent column width, capped at 150, and
                    ' children start there. Example: a page 850 wide leaves 700 between the
                    ' margins; four columns give 175, capped to 150.
                    InitParentFields(CurrentConnectionString,
                                     itable.TableName,
                                     itable.Columns,
                                     itable.ColumnsGrouped,
                                     itable.ColumnsSorted,
                                     MultiColumnCount,
                                     myReport,
                                     ApplyOddEvenStyle,
                                     CurrentDatabase)

                    'Set the width of the parent.
                    PosLeft = (myReport.PageWidth - myReport.Margins.Left - myReport.Margins.Right) / itable.Columns.Split(",").Length

                    'Don't let the fields get larger than one inch
                    If PosLeft > 150 Then PosLeft = 150
                Else

                    'Create the child band
                    ChildBand = InitChildBand(itable.TableName, itable.Datamember, myReport, ChildBand)

                    'Add the fields
                    If Not itable.ConnectionString = "ACTLOGON" Then
                        CurrentConnectionString = itable.ConnectionString
                    End If

                    ' The bookmark text goes only to the first child and is cleared after it.
                    InitChildFields(CurrentConnectionString,
                                        itable.TableName,
                                        itable.Datamember,
                                        itable.Columns,
                                        itable.ColumnsGrouped,
                                        itable.ColumnsSorted,
                                        myReport,
                                        ChildBand,
                                        PosLeft,
                                        MultiColumnCount,
                                        BookMarkText,
                                        ApplyOddEvenStyle,
                                        CurrentDatabase)

                    'Reset it after the first time
                    BookMarkText = String.Empty

                    'Should we cascaded the master or not.
                    If CascadeStyle = False Then
                        ' Without cascading, every child is added at report level and starts at
                        ' the same offset. With cascading, the next child nests inside this one
                        ' and shifts right by one child column width. Example: 700 printable,
                        ' offset 150 and five child columns give (700 - 150) / 5 = 110, so the
                        ' next child starts at 260.
                        ChildBand = Nothing
                    Else

                        'Set the width of the child based on the what's left of the width.
                        Dim ChildColumnWidth As Integer = (myReport.PageWidth - myReport.Margins.Left - myReport.Margins.Right - PosLeft) / itable.Columns.Split(",").Length

                        'Don't let the fields get larger than one inch
                        If ChildColumnWidth > 150 Then ChildColumnWidth = 150


                        'Buildup the left side to add the next set of columns on.
                        PosLeft = PosLeft + ChildColumnWidth

                    End If

                End If

            Next

            ' FileMode.Create overwrites any existing layout at this path.
            If Not ReportNameandPath Is String.Empty Then
                Using layoutStream As IO.FileStream = New IO.FileStream(ReportNameandPath, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    myReport.SaveLayout(layoutStream)
                End Using
            End If

            Return myReport
        Catch ex As Exception
            LogError.Write(ex, "CreateReport")
        End Try

        Return Nothing
    End Function

End Class
