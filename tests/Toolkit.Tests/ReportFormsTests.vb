Imports System.Reflection
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Janus.Windows.GridEX
Imports Xunit

Public Class ReportFormsTests

    ''' <summary>A condition of the criteria panel's filter editor (a grid condition, as the editor hands it on).</summary>
    Private Class Condition
        Inherits GridEXFilterCondition
        Implements Janus.Data.IJanusCondition

        Private ReadOnly Op As Janus.Data.ConditionOperator
        Private Logical As Janus.Data.LogicalOperator

        Public Sub New(ByVal Field As String, ByVal Op As Janus.Data.ConditionOperator, ByVal Value As String)
            If Field IsNot Nothing Then Column = New GridEXColumn(Field) With {.DataTypeCode = TypeCode.String}
            Me.Op = Op
            Value1 = Value
        End Sub

        Private ReadOnly Property JField As GridEXColumn Implements Janus.Data.IJanusCondition.Field
            Get
                Return Column
            End Get
        End Property
        Private ReadOnly Property JValue1 As Object Implements Janus.Data.IJanusCondition.Value1
            Get
                Return Value1
            End Get
        End Property
        Private ReadOnly Property JValue2 As Object Implements Janus.Data.IJanusCondition.Value2
            Get
                Return Value2
            End Get
        End Property
        Private ReadOnly Property JOperator As Janus.Data.ConditionOperator Implements Janus.Data.IJanusCondition.ConditionOperator
            Get
                Return Op
            End Get
        End Property
        Private ReadOnly Property JConditions As ICollection Implements Janus.Data.IJanusCondition.Conditions
            Get
                Return Conditions
            End Get
        End Property
        Private Property JLogical As Janus.Data.LogicalOperator Implements Janus.Data.IJanusCondition.LogicalOperator
            Get
                Return Logical
            End Get
            Set(ByVal value As Janus.Data.LogicalOperator)
                Logical = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A report's criteria of two conditions (a group, as the filter editor gives them: city is Riverton and
    ''' company begins with Blue) become a filter its table's query runs with, selecting the one contact that
    ''' meets both.
    ''' </summary>
    <Fact>
    Public Sub CriteriaOfTwoConditionsFilterTheReportsRows()
        Dim Framework As Act.Framework.ActFramework = ReportDataTests.LogOn()
        Dim Query As String = "SELECT CONTACT.CONTACT, CONTACT.BUSINESS_CITY, CONTACT.COMPANYNAME FROM CONTACT"
        Dim Report As New XtraReportACT With {.CurrentConnectionString = Framework.CurrentACTOLEDB2, .CurrentDatabase = Framework.CurrentDatabase, .QueryString = Query, .QueryTableName = "CONTACT"}
        Dim Statistics As New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics
        For Each Name As String In {"CONTACT", "BUSINESS_CITY", "COMPANYNAME"}
            Statistics.OutputColumns.Add(New ActiveDatabaseSoftware.ActiveQueryBuilder.OutputColumn With {.ColumnName = Name, .Expression = "CONTACT." & Name})
        Next
        Dim Info As New TableInfoClass(Framework.CurrentACTOLEDB2, "OleDb.OleDbDataAdapter", Query, "CONTACT", "")

        Using Panel As New usrFilterPanel(Framework.CurrentACTOLEDB2, Report, Info, Statistics)
            Dim Criteria As New Condition(Nothing, Janus.Data.ConditionOperator.Equal, Nothing)
            Criteria.Conditions.Add(New Condition("BUSINESS_CITY", Janus.Data.ConditionOperator.Equal, "Riverton"))
            Criteria.Conditions.Add(New Condition("COMPANYNAME", Janus.Data.ConditionOperator.BeginsWith, "Blue"))
            Dim Editor = CType(GetType(usrFilterPanel).GetProperty("FilterEditor1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Panel), Janus.Windows.FilterEditor.FilterEditor)
            Editor.FilterCondition = Criteria
        End Using

        Dim Rows As DataTable = Data.GetDataTable(Framework.CurrentACTOLEDB2, Query & " WHERE " & Info.FilterString, "CONTACT")
        Assert.Equal({"Lee Carter"}, Rows.Rows.Cast(Of DataRow).Select(Function(R) R("CONTACT").ToString()).ToArray())
    End Sub

    ''' <summary>
    ''' The criteria panels made on a report's query (usrFilterPanel's and usrFilterPanelDual's query constructors) filter
    ''' that query's table: a city picked in either gives the filter that selects the contact of that city.
    ''' </summary>
    <Fact>
    Public Sub CriteriaPanelsMadeOnAQueryFilterItsTable()
        Dim Framework As Act.Framework.ActFramework = ReportDataTests.LogOn()
        Dim Query As String = "SELECT CONTACT.CONTACT, CONTACT.BUSINESS_CITY FROM CONTACT"
        Dim Report As New XtraReportACT With {.CurrentConnectionString = Framework.CurrentACTOLEDB2, .CurrentDatabase = Framework.CurrentDatabase, .QueryString = Query, .QueryTableName = "CONTACT"}
        Dim Statistics As New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics
        For Each Name As String In {"CONTACT", "BUSINESS_CITY"}
            Statistics.OutputColumns.Add(New ActiveDatabaseSoftware.ActiveQueryBuilder.OutputColumn With {.ColumnName = Name, .Expression = "CONTACT." & Name})
        Next

        Using Panel As New usrFilterPanel(Framework.CurrentACTOLEDB2, Report, Query, Statistics), Dual As New usrFilterPanelDual(Framework.CurrentACTOLEDB2, Report, Query, Statistics)
            For Each P As Control In {Panel, Dual}
                CType(P.GetType().GetProperty("FilterEditor1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(P), Janus.Windows.FilterEditor.FilterEditor).FilterCondition = New Condition("BUSINESS_CITY", Janus.Data.ConditionOperator.Equal, "Lakeside")
            Next
            For Each Filter As String In {Panel.getFilterString, Dual.getFilterString}
                Dim Rows As DataTable = Data.GetDataTable(Framework.CurrentACTOLEDB2, Query & " WHERE " & Filter, "CONTACT")
                Assert.Equal({"Pat Nguyen"}, Rows.Rows.Cast(Of DataRow).Select(Function(R) R("CONTACT").ToString()).ToArray())
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A report's criteria list with a subreport's panel added (AddSubReportFilterPanels), its criteria then cleared
    ''' (UpdateFilters, as the report run window frmRun runs it): the report keeps its own query, not its subreport's.
    ''' </summary>
    <Fact>
    Public Sub SubreportPanelsLeaveTheReportsQuery()
        Dim Framework As Act.Framework.ActFramework = ReportDataTests.LogOn()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "rs-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim SubReport As New XtraReportACT With {.QueryString = "SELECT COMPANY.NAME FROM COMPANY", .QueryTableName = "COMPANY"}
        SubReport.SaveLayout(IO.Path.Combine(Folder, "Companies.repx"))
        Dim Query As String = "SELECT CONTACT.CONTACT FROM CONTACT"
        Dim Report As New XtraReportACT With {.CurrentConnectionString = Framework.CurrentACTOLEDB2, .CurrentDatabase = Framework.CurrentDatabase, .QueryString = Query, .QueryTableName = "CONTACT", .ReportPath = IO.Path.Combine(Folder, "Contacts.repx")}
        Dim Detail As New DevExpress.XtraReports.UI.DetailBand
        Detail.Controls.Add(New DevExpress.XtraReports.UI.XRSubreport With {.Name = "Companies", .ReportSourceUrl = IO.Path.Combine(Folder, "Companies.repx")})
        Report.Bands.Add(Detail)

        Using List As New CustomControls.usrListDataTables(Framework.CurrentACTOLEDB2, Nothing, Nothing, Report, New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)
            List.SetDataSetString()
            List.AddSubReportFilterPanels(Detail)
            List.UpdateFilters()
        End Using
        Assert.Equal(Query, Report.QueryString)
        IO.Directory.Delete(Folder, True)
    End Sub
End Class
