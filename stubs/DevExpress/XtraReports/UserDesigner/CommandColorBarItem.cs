// Stands in for DevExpress.XtraReports.UserDesigner.CommandColorBarItem (outside code that can't be had): a designer command's colour item.
namespace DevExpress.XtraReports.UserDesigner
{
    public class CommandColorBarItem : CommandBarItem
    {
        public DevExpress.Utils.DefaultBoolean CloseSubMenuOnClickMode { get; set; }

        /// <summary>Whether a click closes the item's colour menu (the older name of CloseSubMenuOnClickMode).</summary>
        public bool CloseSubMenuOnClick { get { return CloseSubMenuOnClickMode != DevExpress.Utils.DefaultBoolean.False; } set { CloseSubMenuOnClickMode = value ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False; } }
    }
}
