// Stands in for Janus.Windows.EditControls.UIComboBoxItem: an item of a UIComboBox, shown by its value's text.
namespace Janus.Windows.EditControls
{
    public class UIComboBoxItem
    {
        public UIComboBoxItem()
        {
        }

        public UIComboBoxItem(object value)
        {
            Value = value;
        }

        /// <summary>An item showing the text for the value.</summary>
        public UIComboBoxItem(string text, object value)
        {
            Text = text;
            Value = value;
        }

        private readonly Janus.Windows.UI.FormatStyle formatStyle = new Janus.Windows.UI.FormatStyle();

        /// <summary>How the item is drawn in the list.</summary>
        public Janus.Windows.UI.FormatStyle FormatStyle { get { return formatStyle; } }

        /// <summary>True when the item is a separator line, not a choice.</summary>
        public bool IsSeparator { get; set; }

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
