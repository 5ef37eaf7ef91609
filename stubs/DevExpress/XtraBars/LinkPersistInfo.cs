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

        public BarItem Item { get; }

        public bool BeginGroup { get; }
    }
}
