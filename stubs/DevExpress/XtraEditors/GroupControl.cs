// Stand-in for DevExpress.XtraEditors.GroupControl: a panel with a caption.
namespace DevExpress.XtraEditors
{
    public class GroupControl : PanelControl
    {
        /// <summary>The colours and font of the group, as set.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();
    }
}
