Imports DevExpress.XtraReports.UI

Namespace Gallanex.ReportDesigner

    ' Members of XtraReportACT that its callers use (the auto-run, the report e-mail and options
    ' panels, the run window) and that no copy of the class holds; written from those callers.
    Partial Public Class XtraReportACT

        ''' <summary>The e-mail a scheduled run sends the report with: recipients, subject and HTML body.</summary>
        <System.ComponentModel.Browsable(False)>
        Public Property EmailTo As String = String.Empty
        <System.ComponentModel.Browsable(False)>
        Public Property EmailCc As String = String.Empty
        <System.ComponentModel.Browsable(False)>
        Public Property EmailSubject As String = String.Empty
        <System.ComponentModel.Browsable(False)>
        Public Property EmailBody As String = String.Empty

        ''' <summary>True while the report runs unattended (scheduled), with no one to answer prompts.</summary>
        <System.ComponentModel.Browsable(False)>
        Public Property AutorunMode As Boolean = False

        ''' <summary>
        ''' The first page of each part of the report, from the page numbers that pageBreak_BeforePrint
        ''' stores in the rows' ImpactReportPageBreakNumber column: the numbers above zero in ascending
        ''' order (one per row that starts a part). Empty when the report has no page breaks.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property PageBreakArray As ArrayList
            Get
                Dim pages As New ArrayList
                Dim ds As DataSet = TryCast(Me.DataSource, DataSet)
                If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse Not ds.Tables(0).Columns.Contains("ImpactReportPageBreakNumber") Then Return pages
                For Each drv As DataRowView In New DataView(ds.Tables(0), "ImpactReportPageBreakNumber>0", "ImpactReportPageBreakNumber", DataViewRowState.CurrentRows)
                    pages.Add(CInt(drv("ImpactReportPageBreakNumber")))
                Next
                Return pages
            End Get
        End Property

        ''' <summary>Whether the detail bands are left out (the options panel's "suppress details").</summary>
        <System.ComponentModel.Browsable(False)>
        Public Property HideDetails As Boolean
            Get
                Return _HideDetails
            End Get
            Set(ByVal value As Boolean)
                _HideDetails = value
                For Each b As Band In Me.Bands
                    If TypeOf b Is DetailBand Then b.Visible = Not value
                Next
            End Set
        End Property
        Private _HideDetails As Boolean

        ''' <summary>Whether the header and footer bands are left out (the options panel's "suppress header").</summary>
        <System.ComponentModel.Browsable(False)>
        Public Property HideHeaderFooter As Boolean
            Get
                Return _HideHeaderFooter
            End Get
            Set(ByVal value As Boolean)
                _HideHeaderFooter = value
                For Each b As Band In Me.Bands
                    If Not TypeOf b Is DetailBand AndAlso Not TypeOf b Is DetailReportBand Then b.Visible = Not value
                Next
            End Set
        End Property
        Private _HideHeaderFooter As Boolean

        ''' <summary>True: the run window shows the report's criteria but lets no one change them.</summary>
        Public Property LockCriteria As Boolean = False

        ''' <summary>Whether the filter criteria are printed in the report footer (the run window's check box).</summary>
        Public Property UseCriteriaInFooter As Boolean = False

        ''' <summary>The report's detail bands, those inside detail report bands included (the dual filter panel reads them).</summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property DetailBandList As List(Of DetailBand)
            Get
                Return Global.Gallanex.Common.Reporting.Report.DetailBandList(Me)
            End Get
        End Property

    End Class

End Namespace
