' Extends the DevExpress XtraReport so a report carries its own SQL query, connection details and
' descriptive metadata, and reloads its data each time it prints. On BeforePrint the stored
' QueryString is run through Data.GetDataSet, with the report's FilterString spliced in before the
' last ORDER BY as either a WHERE or an AND clause. It then finds the first XRPageBreak in the
' control tree, hooks a handler to it, and adds an Int32 column to the first table so each row can
' be stamped with a page number. The custom properties are written and read through the DevExpress
' serializer overrides. ReportGUID must be restored before the Security entry, because that entry
' is passed through Security.Encrypt and Security.Decrypt with the GUID string as the second
' argument.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner.ExportOptions

Namespace Gallanex.ReportDesigner


Public Class XtraReportACT
    Inherits XtraReport

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Rebuilds Report.DataSource from QueryString on every print. For example, with QueryString
    ''' "SELECT * FROM T WHERE A=1 ORDER BY B" and FilterString "C=2", the text before ORDER BY
    ''' holds WHERE. InsertBeforeOrderBy then yields "SELECT * FROM T WHERE A=1  AND C=2 ORDER BY
    ''' B", with the double space coming from the kept trailing space. RefreshDataSet calls this
    ''' same method directly.
    ''' </summary>
    Private Sub report_BeforePrint() Handles Me.BeforePrint
        If Not String.IsNullOrEmpty(FilterString) Then
            ' Only the text before the last ORDER BY is searched. A whole-word WHERE anywhere in
            ' that span, including a subquery or an earlier UNION part, selects the AND branch.
            If Regex.IsMatch(QueryString.Substring(0, OrderByIndex(QueryString)), "\bWHERE\b", RegexOptions.IgnoreCase) Then
                Report.DataSource = Data.GetDataSet(CurrentConnectionString, CurrentDatabase, ReportDataSet, InsertBeforeOrderBy(QueryString, " AND " & FilterString), QueryTableName, False, False)
            Else
                Report.DataSource = Data.GetDataSet(CurrentConnectionString, CurrentDatabase, ReportDataSet, InsertBeforeOrderBy(QueryString, " WHERE " & FilterString), QueryTableName, False, False)
            End If
        Else
            ' With no filter the stored query runs unchanged, so an empty FilterString never
            ' alters the SQL.
            Report.DataSource = Data.GetDataSet(CurrentConnectionString, CurrentDatabase, ReportDataSet, QueryString, QueryTableName, False, False)
        End If

        'Ability to get page breaks after printing already done
        Try
            ' Only the first page break found in depth-first order gets the handler, even if the
            ' layout holds several.
            Dim myPageBreak As DevExpress.XtraReports.UI.XRPageBreak = FindPageBreakControl(Me)
            If myPageBreak IsNot Nothing Then
                'Add a BeforePrint event handler that will store the current page count in each row
                AddHandler myPageBreak.BeforePrint, New System.Drawing.Printing.PrintEventHandler(AddressOf pageBreak_BeforePrint)
                'See if the PageBreakNumber column already exists in the datasource - this 
                'will be the case if the Designer shows the report being paginated more
                'than once
                If Not CType(Report.DataSource, DataSet).Tables(0).Columns.Contains("ImpactReportPageBreakNumber") Then
                    'Add a calculated column to the table that will store the 
                    'current page count
                    CType(Report.DataSource, DataSet).Tables(0).Columns.Add("ImpactReportPageBreakNumber", GetType(Int32))
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Searches right to left, so the match is the last ORDER BY in the query, which keeps an ORDER
    ''' BY inside a subquery from being picked when a final one exists. For "SELECT a FROM t ORDER
    ''' BY a" this returns 16. With no match it returns query.Length, so Substring(0, result) gives
    ''' back the whole query.
    ''' </summary>
    Private Shared Function OrderByIndex(ByVal query As String) As Integer
        Dim m As Match = Regex.Match(query, "\bORDER\s+BY\b", RegexOptions.IgnoreCase Or RegexOptions.RightToLeft)
        Return If(m.Success, m.Index, query.Length)
    End Function

    ''' <summary>
    ''' Places a clause just before the last ORDER BY, adding one space so the clause does not run
    ''' into ORDER. With no ORDER BY the clause is simply appended: "SELECT a FROM t" plus " WHERE
    ''' x=1" gives "SELECT a FROM t WHERE x=1".
    ''' </summary>
    Private Shared Function InsertBeforeOrderBy(ByVal query As String, ByVal clause As String) As String
        Dim i As Integer = OrderByIndex(query)
        If i = query.Length Then Return query & clause
        Return query.Substring(0, i) & clause & " " & query.Substring(i)
    End Function

    ''' <summary>
    ''' Stamps the row being printed when the page break prints, using the root report's PageCount
    ''' plus one. The report member is reached late-bound through sender, and any failure is
    ''' ignored, such as a missing ImpactReportPageBreakNumber column or no current row.
    ''' </summary>
    Private Sub pageBreak_BeforePrint(ByVal sender As Object, ByVal eObj As Object)
        Try
            sender.report.GetCurrentRow().row.Item("ImpactReportPageBreakNumber") = DirectCast(sender, DevExpress.XtraReports.UI.XRPageBreak).RootReport.PrintingSystem.PageCount + 1
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Walks the control tree depth first. Each child is tested before its own children are
    ''' searched, and the first XRPageBreak met is returned. Nothing is returned when the tree holds
    ''' none.
    ''' </summary>
    Private Function FindPageBreakControl(ByVal CurrentControl As DevExpress.XtraReports.UI.XRControl) As DevExpress.XtraReports.UI.XRControl
        Try
            For Each ctl As DevExpress.XtraReports.UI.XRControl In CurrentControl.Controls
                If TypeOf ctl Is DevExpress.XtraReports.UI.XRPageBreak Then
                    Return ctl
                End If
                'recursive call
                ctl = FindPageBreakControl(ctl)
                If ctl IsNot Nothing Then
                    Return ctl
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

#Region "Public Value"
    ''' <summary>
    ''' These backing fields supply the values used when a property is never set or a serialized
    ''' entry is absent. DeserializeProperties passes several of them back as their own defaults.
    ''' </summary>
    Private _ReportDataSet As String = String.Empty
    Private _ScriptParameters As String = String.Empty
    Private _QueryTableName As String = String.Empty
    Private _QueryString As String = String.Empty
    Private _QueryStringText As String = String.Empty
    Private _QueryLayout As String = String.Empty
    Private _QueryFilterEditor As String = String.Empty
    Private _RunCriteria As String = String.Empty
    ''' <summary>
    ''' The default True matches the DefaultValue(True) attribute on UnionReplaceAllCriteria, so the
    ''' designer shows it as unchanged unless it is set to False.
    ''' </summary>
    Private _UnionReplaceAllCriteria As Boolean = True

    Private _ReportType As ExportOptions.ReportType
    Private _Category As String = String.Empty
    Private _Description As String = String.Empty
    Private _Author As String = String.Empty
    Private _HideReportRunner As String = String.Empty
    Private _AccessInContacts As String = String.Empty
    Private _AccessInCompanies As String = String.Empty
    Private _AccessInGroups As String = String.Empty
    Private _AccessInOpportunities As String = String.Empty
    Private _AccessInCustom As String = String.Empty
    Private _CustomTableName As String = String.Empty
    Private _AccessInTaskList As String = String.Empty
    Private _ReportGUID As Guid
    ''' <summary>
    ''' This default only lasts until DeserializeProperties runs, because that method always assigns
    ''' SecurityRole in every branch.
    ''' </summary>
    Private _SecurityRole As Data.SecurityRoles = Data.SecurityRoles.AllUsers
    ''' <summary>
    ''' Backing field for the RunCriteriaMode property.
    ''' </summary>
    Private _SecurityRunCriteria As ExportOptions.RunCriteriaMode = ExportOptions.RunCriteriaMode.editable
    Private _RememberRunCriteria As ExportOptions.RememberRunCriteria = ExportOptions.RememberRunCriteria.Always
    Private _ShowDetailBands As Integer = 0
    Private _CurrentConnectionString As String = String.Empty
    Private _CurrentDatabase As String = String.Empty

#End Region

    ''' <summary>
    ''' Browsable(False) keeps these properties out of the designer's property grid. They are
    ''' persisted through SerializeProperties and DeserializeProperties instead.
    ''' </summary>
    <Browsable(False)> _
    Public Property ReportDataSet() As String
        Get
            Return _ReportDataSet
        End Get
        Set(ByVal value As String)
            _ReportDataSet = value
        End Set
    End Property
    <Browsable(False)> _
     Public Property ScriptParameters() As String
        Get
            Return _ScriptParameters
        End Get
        Set(ByVal value As String)
            _ScriptParameters = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property QueryTableName() As String
        Get
            Return _QueryTableName
        End Get
        Set(ByVal value As String)
            _QueryTableName = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property QueryString() As String
        Get
            Return _QueryString
        End Get
        Set(ByVal value As String)
            _QueryString = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property QueryStringText() As String
        Get
            Return _QueryStringText
        End Get
        Set(ByVal value As String)
            _QueryStringText = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property QueryLayout() As String
        Get
            Return _QueryLayout
        End Get
        Set(ByVal value As String)
            _QueryLayout = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property QueryFilterEditor() As String
        Get
            Return _QueryFilterEditor
        End Get
        Set(ByVal value As String)
            _QueryFilterEditor = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized with the layout and passed as the first argument to Data.GetDataSet on every
    ''' print.
    ''' </summary>
    <Browsable(False)> _
    Public Property CurrentConnectionString() As String
        Get
            Return _CurrentConnectionString
        End Get
        Set(ByVal value As String)
            _CurrentConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Not written by SerializeProperties, so after a layout is loaded this stays empty until a
    ''' caller sets it before printing.
    ''' </summary>
    <Browsable(False)> _
    Public Property CurrentDatabase() As String
        Get
            Return _CurrentDatabase
        End Get
        Set(ByVal value As String)
            _CurrentDatabase = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ReportType() As ExportOptions.ReportType
        Get
            Return _ReportType
        End Get
        Set(ByVal value As ExportOptions.ReportType)
            _ReportType = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ReportGUID As Guid
        Get
            Return _ReportGUID
        End Get
        Set(ByVal value As Guid)
            Dim tempNullGUID As Guid
            If value = tempNullGUID Then
                _ReportGUID = New Guid()
            Else
                _ReportGUID = value
            End If

        End Set
    End Property
    Private _ReportPath As String = String.Empty

    ''' <summary>
    ''' Also derives the report's naming from the path. "Reports\Sales.repx" gives DisplayName
    ''' "Sales" and Name "SALES.REPX". ReportPath itself is not serialized.
    ''' </summary>
    <Browsable(False)> _
    Public Property ReportPath() As String
        Get
            Return _ReportPath
        End Get
        Set(ByVal value As String)
            _ReportPath = value
            DisplayName = IO.Path.GetFileNameWithoutExtension(value)
            Name = IO.Path.GetFileName(value).ToUpper()
        End Set
    End Property

    <Browsable(False)> _
        Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal value As String)
            _Category = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property Author() As String
        Get
            Return _Author
        End Get
        Set(ByVal value As String)
            _Author = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property HideReportRunner() As String
        Get
            Return _HideReportRunner
        End Get
        Set(ByVal value As String)
            _HideReportRunner = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property AccessInContacts() As String
        Get
            Return _AccessInContacts
        End Get
        Set(ByVal value As String)
            _AccessInContacts = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property AccessInCompanies() As String
        Get
            Return _AccessInCompanies
        End Get
        Set(ByVal value As String)
            _AccessInCompanies = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property AccessInGroups() As String
        Get
            Return _AccessInGroups
        End Get
        Set(ByVal value As String)
            _AccessInGroups = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property AccessInOpportunities() As String
        Get
            Return _AccessInOpportunities
        End Get
        Set(ByVal value As String)
            _AccessInOpportunities = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property AccessInCustom() As String
        Get
            Return _AccessInCustom
        End Get
        Set(ByVal value As String)
            _AccessInCustom = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property CustomTableName() As String
        Get
            Return _CustomTableName
        End Get
        Set(ByVal value As String)
            _CustomTableName = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property AccessInTaskList() As String
        Get
            Return _AccessInTaskList
        End Get
        Set(ByVal value As String)
            _AccessInTaskList = value
        End Set
    End Property


    <Browsable(False)> _
    Public Property SecurityRole() As Data.SecurityRoles
        Get
            Return _SecurityRole
        End Get
        Set(ByVal value As Data.SecurityRoles)
            _SecurityRole = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ShowDetailBands() As Integer
        Get
            Return _ShowDetailBands
        End Get
        Set(ByVal value As Integer)
            _ShowDetailBands = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property RememberRunCriteria() As ExportOptions.RememberRunCriteria
        Get
            Return _RememberRunCriteria
        End Get
        Set(ByVal value As ExportOptions.RememberRunCriteria)
            _RememberRunCriteria = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property RunCriteriaMode() As ExportOptions.RunCriteriaMode
        Get
            Return _SecurityRunCriteria
        End Get
        Set(ByVal value As ExportOptions.RunCriteriaMode)
            _SecurityRunCriteria = value
        End Set
    End Property

    ''' <summary>
    ''' The only custom property shown in the designer grid, under Data. In this class it is only
    ''' stored and serialized.
    ''' </summary>
    <Browsable(True), DefaultValue(True)> _
    <System.ComponentModel.Category("Data")> _
    <System.ComponentModel.Description("Does the run report criteria replace all the 'Where' clause in all UNIONS. 'False' replace only the last one.")> _
    Public Property UnionReplaceAllCriteria() As Boolean
        Get
            Return _UnionReplaceAllCriteria
        End Get
        Set(ByVal value As Boolean)
            _UnionReplaceAllCriteria = value
        End Set
    End Property

    <Browsable(False)>
    Public Property RunCriteria As String
        Get
            Return _RunCriteria
        End Get
        Set(value As String)
            _RunCriteria = value
        End Set
    End Property

    ''' <summary>
    ''' Calls the base class first, then writes each custom value under its property name. Enum,
    ''' Boolean and Integer values are passed to SerializeString and rely on implicit conversion to
    ''' text. CurrentDatabase and ReportPath are not written.
    ''' </summary>
    Protected Overrides Sub SerializeProperties(ByVal serializer As DevExpress.XtraReports.Serialization.XRSerializer)
        MyBase.SerializeProperties(serializer)
        serializer.SerializeString("ReportDataSet", ReportDataSet)
        serializer.SerializeString("ScriptParameters", ScriptParameters)
        serializer.SerializeString("QueryTableName", QueryTableName)
        serializer.SerializeString("QueryString", QueryString)
        serializer.SerializeString("QueryStringText", QueryStringText)
        serializer.SerializeString("QueryLayout", QueryLayout)
        serializer.SerializeString("QueryFilterEditor", QueryFilterEditor)
        serializer.SerializeString("ReportType", ReportType)
        serializer.SerializeString("Category", Category)
        serializer.SerializeString("Description", Description)
        serializer.SerializeString("Author", Author)
        serializer.SerializeString("HideReportRunner", HideReportRunner)
        serializer.SerializeString("AccessInContacts", AccessInContacts)
        serializer.SerializeString("AccessInCompanies", AccessInCompanies)
        serializer.SerializeString("AccessInGroups", AccessInGroups)
        serializer.SerializeString("AccessInOpportunities", AccessInOpportunities)
        serializer.SerializeString("AccessInCustom", AccessInCustom)
        serializer.SerializeString("CustomTableName", CustomTableName)
        serializer.SerializeString("AccessInTaskList", AccessInTaskList)
        serializer.SerializeString("CurrentConnectionString", CurrentConnectionString)
        serializer.SerializeString("UnionReplaceAllCriteria", UnionReplaceAllCriteria)
        serializer.SerializeString("RunCriteriaMode", RunCriteriaMode)
        serializer.SerializeString("RememberRunCriteria", RememberRunCriteria)
        serializer.SerializeString("ShowDetailBands", ShowDetailBands)
        serializer.SerializeString("RunCriteria", RunCriteria)
        ' Stored as text so DeserializeProperties can rebuild it with New Guid(string).
        serializer.SerializeString("ReportGUID", _ReportGUID.ToString())

        ' The role name is passed to Security.Encrypt with the GUID string as the second argument.
        ' The stored value therefore only reads back correctly alongside the same ReportGUID.
        serializer.SerializeString("Security", Security.Encrypt(SecurityRole.ToString, _ReportGUID.ToString))
    End Sub
    ''' <summary>
    ''' Reads each entry back with a fallback: an empty string for text, 1 for ReportType and 0 for
    ''' ShowDetailBands. UnionReplaceAllCriteria, RunCriteriaMode, RememberRunCriteria and
    ''' RunCriteria fall back to their current values, so an older layout without these entries
    ''' keeps the field defaults.
    ''' </summary>
    Protected Overrides Sub DeserializeProperties(ByVal serializer As DevExpress.XtraReports.Serialization.XRSerializer)
        MyBase.DeserializeProperties(serializer)
        ReportDataSet = serializer.DeserializeString("ReportDataSet", "")
        ScriptParameters = serializer.DeserializeString("ScriptParameters", "")
        QueryTableName = serializer.DeserializeString("QueryTableName", "")
        QueryString = serializer.DeserializeString("QueryString", "")
        QueryStringText = serializer.DeserializeString("QueryStringText", "")
        QueryLayout = serializer.DeserializeString("QueryLayout", "")
        QueryFilterEditor = serializer.DeserializeString("QueryFilterEditor", "")
        ' The text read back is converted implicitly to the ReportType enum, so the fallback 1
        ' stands for the enum member with that value.
        ReportType = serializer.DeserializeString("ReportType", 1)
        Category = serializer.DeserializeString("Category", "")
        Description = serializer.DeserializeString("Description", "")
        Author = serializer.DeserializeString("Author", "")
        HideReportRunner = serializer.DeserializeString("HideReportRunner", "")
        AccessInContacts = serializer.DeserializeString("AccessInContacts", "")
        AccessInCompanies = serializer.DeserializeString("AccessInCompanies", "")
        AccessInGroups = serializer.DeserializeString("AccessInGroups", "")
        AccessInOpportunities = serializer.DeserializeString("AccessInOpportunities", "")
        AccessInCustom = serializer.DeserializeString("AccessInCustom", "")
        CustomTableName = serializer.DeserializeString("CustomTableName", "")
        AccessInTaskList = serializer.DeserializeString("AccessInTaskList", "")
        CurrentConnectionString = serializer.DeserializeString("CurrentConnectionString", "")
        UnionReplaceAllCriteria = serializer.DeserializeString("UnionReplaceAllCriteria", UnionReplaceAllCriteria)
        RunCriteriaMode = serializer.DeserializeString("RunCriteriaMode", RunCriteriaMode)
        RememberRunCriteria = serializer.DeserializeString("RememberRunCriteria", RememberRunCriteria)

        ShowDetailBands = serializer.DeserializeString("ShowDetailBands", 0)
        RunCriteria = serializer.DeserializeString("RunCriteria", RunCriteria)

        ' A layout with no saved GUID is given a fresh one and the Manager role. The GUID is
        ' assigned before Security is read because Decrypt needs _ReportGUID.
        If serializer.DeserializeString("ReportGUID", "").ToString = String.Empty Then
            ReportGUID = Guid.NewGuid()
            SecurityRole = Data.SecurityRoles.Manager
        Else
            ' New Guid throws on malformed text, and that exception is not caught here, so loading
            ' stops.
            ReportGUID = New Guid(serializer.DeserializeString("ReportGUID", "").ToString())
            ' A GUID without a Security entry falls back to Administrator.
            If serializer.DeserializeString("Security", "") = String.Empty Then
                SecurityRole = Data.SecurityRoles.Administrator
            Else
                ' If Decrypt or GetSecurityRole fails, the role also falls back to Administrator
                ' instead of stopping the load.
                Try
                    SecurityRole = Data.GetSecurityRole(Security.Decrypt(serializer.DeserializeString("Security", ""), _ReportGUID.ToString))
                Catch ex As Exception
                    SecurityRole = Data.SecurityRoles.Administrator
                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Lets callers reload the data source and redo the page-break setup outside of printing, using
    ''' the same logic as BeforePrint.
    ''' </summary>
    Public Sub RefreshDataSet()
        report_BeforePrint()
    End Sub
End Class
End Namespace
