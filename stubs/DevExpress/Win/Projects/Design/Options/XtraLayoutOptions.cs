// Stands in for DevExpress.Win.Projects.Design.Options.XtraLayoutOptions (outside code that can't be had): a layout options page, a plain user control.
namespace DevExpress.Win.Projects.Design.Options
{
    public class XtraLayoutOptions : System.Windows.Forms.UserControl
    {
    }
}
