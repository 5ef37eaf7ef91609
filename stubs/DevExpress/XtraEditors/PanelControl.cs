// Stand-in for DevExpress.XtraEditors.PanelControl: a plain WinForms panel.
namespace DevExpress.XtraEditors
{
    public class PanelControl : System.Windows.Forms.Panel
    {
    }
}
