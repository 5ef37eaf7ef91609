// Stands in for DevExpress.XtraBars.BarListItem (outside code that can't be had): a bar item that keeps its caption and raises ItemClick.
namespace DevExpress.XtraBars
{
    public class BarListItem : BarItem
    {
        /// <summary>The texts the list shows.</summary>
        public System.Collections.ArrayList Strings { get; } = new System.Collections.ArrayList();

    }
}
