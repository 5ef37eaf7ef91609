// Stand-in for DevExpress.XtraEditors.SplitContainerControl: two panels with a splitter between them,
// as the WinForms SplitContainer.
namespace DevExpress.XtraEditors
{
    public class SplitContainerControl : System.Windows.Forms.SplitContainer
    {
    }
}
