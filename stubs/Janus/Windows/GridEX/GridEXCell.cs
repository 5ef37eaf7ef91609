// Stands in for Janus.Windows.GridEX.GridEXCell (outside code that can't be had): one cell of a grid
// row, its column and value.
namespace Janus.Windows.GridEX
{
    public class GridEXCell
    {
        public GridEXColumn Column { get; set; }

        /// <summary>The index of the image the cell shows from its grid's image list (-1: none), as set.</summary>
        public int ImageIndex { get; set; } = -1;

        /// <summary>The row of the cell.</summary>
        public GridEXRow Row { get; set; }

        /// <summary>The cell's own colours and font; null until a handler gives one.</summary>
        public GridEXFormatStyle FormatStyle { get; set; }

        // The data item's property the cell shows (null for a cell of no data item).
        internal System.ComponentModel.PropertyDescriptor Property;
        internal object Component;

        private object value;

        /// <summary>The cell's value; setting it writes it to the row's data item where its field can be written.</summary>
        public object Value
        {
            get { return value; }
            set
            {
                this.value = value;
                if (Property != null && Component != null && !Property.IsReadOnly)
                    Property.SetValue(Component, value ?? (Component is System.Data.DataRowView ? (object)System.DBNull.Value : null));
            }
        }

        /// <summary>Whether the cell can be edited, as set.</summary>
        public bool Enabled { get; set; } = true;

        private string text;

        /// <summary>The text the cell shows: the value's, unless a handler set its own.</summary>
        public string Text
        {
            get { return text ?? System.Convert.ToString(Value); }
            set { text = value; }
        }

        public System.Drawing.Image Image { get; set; }

        /// <summary>The key of the cell's image in the grid's image list.</summary>
        public string ImageKey { get; set; }
    }
}
