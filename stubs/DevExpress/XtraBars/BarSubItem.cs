// Stands in for DevExpress.XtraBars.BarSubItem (outside code that can't be had): a bar item that keeps its caption and raises ItemClick.
namespace DevExpress.XtraBars
{
    public class BarSubItem : BarItem
    {
        /// <summary>The items of its sub menu, in order.</summary>
        public System.Collections.Generic.List<LinkPersistInfo> LinksPersistInfo { get; } = new System.Collections.Generic.List<LinkPersistInfo>();
    }
}
