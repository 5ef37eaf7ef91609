// Stands in for AddinExpress.WD.ADXWordTaskPanesCollection (Add-in Express for Office, outside code that can't be had): the task pane kinds a manager holds.
namespace AddinExpress.WD
{
    public class ADXWordTaskPanesCollection : System.Collections.ObjectModel.Collection<ADXWordTaskPanesCollectionItem>
    {
        private readonly ADXWordTaskPanesManager manager;

        internal ADXWordTaskPanesCollection(ADXWordTaskPanesManager manager) { this.manager = manager; }

        protected override void InsertItem(int index, ADXWordTaskPanesCollectionItem item)
        {
            item.Manager = manager;
            base.InsertItem(index, item);
        }
    }
}
