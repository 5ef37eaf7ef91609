// Stands in for Janus.Windows.GridEX.GridEXValueListItem: a value with its display text.

namespace Janus.Windows.GridEX
{
    public class GridEXValueListItem
    {
        /// <summary>An empty item; Value and Text are set afterwards.</summary>
        public GridEXValueListItem() { }

        public GridEXValueListItem(object value, string text)
        {
            Value = value;
            Text = text;
        }

        /// <summary>An item shown by the image of the grid's image list with this key (and its text).</summary>
        public GridEXValueListItem(object value, string text, string imageKey) : this(value, text)
        {
            ImageKey = imageKey;
        }

        public object Value { get; set; }

        public string ImageKey { get; set; }

        public string Text { get; set; }

        public override string ToString()
        {
            return Text;
        }
    }
}
