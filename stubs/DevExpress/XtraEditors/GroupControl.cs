// Stand-in for DevExpress.XtraEditors.GroupControl: a panel with a caption.
namespace DevExpress.XtraEditors
{
    public class GroupControl : PanelControl
    {
    }
}
