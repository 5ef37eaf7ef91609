// Stands in for DevExpress.XtraReports.UserDesigner.DesignControlContainer (outside code that can't be had): a container in a designer dock panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class DesignControlContainer : System.Windows.Forms.Panel
    {
    }
}
