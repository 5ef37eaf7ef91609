// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignPanel (outside code that can't be had): the panel a report is designed in.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignPanel : System.Windows.Forms.Panel
    {
    }
}
