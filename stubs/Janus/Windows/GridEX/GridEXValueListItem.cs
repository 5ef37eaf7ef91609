// Stands in for Janus.Windows.GridEX.GridEXValueListItem: a value with its display text.

namespace Janus.Windows.GridEX
{
    public class GridEXValueListItem
    {
        public GridEXValueListItem(object value, string text)
        {
            Value = value;
            Text = text;
        }

        public object Value { get; set; }

        public string Text { get; set; }

        public override string ToString()
        {
            return Text;
        }
    }
}
