// Stand-in for DevExpress.XtraTab.XtraTabPage: a plain WinForms tab page.
namespace DevExpress.XtraTab
{
    public class XtraTabPage : System.Windows.Forms.TabPage
    {
    }
}
