// Stands in for Janus.Windows.GridEX.GridEXFormatConditionCollection: the format conditions of a table.
namespace Janus.Windows.GridEX
{
    public class GridEXFormatConditionCollection : System.Collections.ObjectModel.Collection<GridEXFormatCondition>
    {
        private readonly GridEXTable table;

        public GridEXFormatConditionCollection() { }

        internal GridEXFormatConditionCollection(GridEXTable table) { this.table = table; }

        protected override void InsertItem(int index, GridEXFormatCondition item)
        {
            if (item != null && table != null)
                item.Table = table;
            base.InsertItem(index, item);
        }
    }
}
