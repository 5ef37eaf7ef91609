// Stands in for DevExpress.XtraReports.UserDesigner.DesignDockPanelType (outside code that can't be had): the kinds of dock panel of the report designer (flags: several kinds are named at once)
namespace DevExpress.XtraReports.UserDesigner
{
    [System.Flags]
    public enum DesignDockPanelType
    {
        FieldList = 1,
        PropertyGrid = 2,
        ReportExplorer = 4,
        ToolBox = 8,
        GroupAndSort = 16,
        ErrorList = 32
    }
}
