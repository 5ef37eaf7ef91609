// Stands in for Janus.Windows.GridEX.GridEXCell (outside code that can't be had): one cell of a grid
// row, its column and value.
namespace Janus.Windows.GridEX
{
    public class GridEXCell
    {
        public GridEXColumn Column { get; set; }
        public object Value { get; set; }

        private string text;

        /// <summary>The text the cell shows: the value's, unless a handler set its own.</summary>
        public string Text
        {
            get { return text ?? System.Convert.ToString(Value); }
            set { text = value; }
        }

        public System.Drawing.Image Image { get; set; }
    }
}
