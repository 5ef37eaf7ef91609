// Stands in for Janus.Windows.EditControls.UIComboBoxItem: an item of a UIComboBox, shown by its value's text.
namespace Janus.Windows.EditControls
{
    public class UIComboBoxItem
    {
        public UIComboBoxItem(object value)
        {
            Value = value;
        }

        public object Value { get; set; }

        public override string ToString()
        {
            return Text ?? System.Convert.ToString(Value);
        }

        /// <summary>The text shown for the item; the value's text when none is set.</summary>
        public string Text { get; set; }

        public System.Drawing.Image Image { get; set; }
    }
}
