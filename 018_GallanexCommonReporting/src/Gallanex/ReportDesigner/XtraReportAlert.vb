Namespace Gallanex.ReportDesigner
    ''' <summary>
    ''' The report an alert prints (Report.CreateAlert and the Alert... band and field builders make
    ''' it; the views load one with LoadLayout). It is a report of this suite like XtraReportACT, with
    ''' the same saved properties (database, path, security, where it may run).
    ''' No folder holds this class.
    ''' </summary>
    Public Class XtraReportAlert
        Inherits XtraReportACT
    End Class
End Namespace
