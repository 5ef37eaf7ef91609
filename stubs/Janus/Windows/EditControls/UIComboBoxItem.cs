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
            return System.Convert.ToString(Value);
        }
    }
}
