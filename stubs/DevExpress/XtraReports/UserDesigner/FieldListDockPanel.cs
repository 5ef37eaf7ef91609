// Stands in for DevExpress.XtraReports.UserDesigner.FieldListDockPanel (outside code that can't be had): the designer's field list panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class FieldListDockPanel : System.Windows.Forms.Panel
    {
    }
}
