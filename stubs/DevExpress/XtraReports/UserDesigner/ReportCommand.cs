// Stands in for DevExpress.XtraReports.UserDesigner.ReportCommand (outside code that can't be had): the commands of the report designer.
namespace DevExpress.XtraReports.UserDesigner
{
    public enum ReportCommand
    {
        None,
        NewReport,
        OpenFile,
        SaveFile,
        SaveFileAs,
        Close,
        ShowPreviewTab,
        ShowDesignerTab,
        ShowScriptsTab,
        ShowHTMLViewTab
    }
}
