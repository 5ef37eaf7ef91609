// Stands in for Janus.Windows.GridEX.GridEXValueListItemCollection (outside code that can't be had): the
// values a column offers in its drop-down list (GridEXColumn.ValueList), each with its display text.
using System.Collections.Generic;

namespace Janus.Windows.GridEX
{
    public class GridEXValueListItemCollection : List<GridEXValueListItem>, Janus.Data.IJanusValueItemCollection
    {
        /// <summary>Adds an item of that value and display text.</summary>
        public void Add(object value, string text) { Add(new GridEXValueListItem(value, text)); }

        /// <summary>Orders the items by their display text.</summary>
        public new void Sort()
        {
            base.Sort((a, b) => string.Compare(a.Text, b.Text, System.StringComparison.CurrentCulture));
        }
    }
}
