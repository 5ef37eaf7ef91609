// Stands in for DevExpress.XtraBars.LinkPersistInfo (outside code that can't be had): one item of a sub menu
// as the designer lists it (the item, and whether a separator goes before it).
namespace DevExpress.XtraBars
{
    public class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) : this(item, false) { }

        public LinkPersistInfo(BarItem item, bool beginGroup)
        {
            Item = item;
            BeginGroup = beginGroup;
        }

        /// <summary>An item of a bar as the designer lists it with its link settings; the item, whether a
        /// separator goes before it, its paint style and key tip are kept.</summary>
        public LinkPersistInfo(BarLinkUserDefines userDefines, BarItem item, string caption, bool beginGroup, bool visible, bool enabled,
            int width, System.Drawing.Image image, BarItemPaintStyle paintStyle, string keyTip, string dropDownKeyTip)
            : this(item, beginGroup)
        {
            UserDefines = userDefines;
            PaintStyle = paintStyle;
            KeyTip = keyTip;
        }

        public BarItem Item { get; }

        public BarLinkUserDefines UserDefines { get; }
        public BarItemPaintStyle PaintStyle { get; }
        public string KeyTip { get; }

        public bool BeginGroup { get; }
    }
}
