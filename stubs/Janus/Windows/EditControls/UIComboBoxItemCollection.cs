// Stands in for Janus.Windows.EditControls.UIComboBoxItemCollection (outside code that can't be had): the items of a
// UIComboBox; Add(text, value) adds an item that shows the text and stands for the value.
namespace Janus.Windows.EditControls
{
    public class UIComboBoxItemCollection : System.Windows.Forms.ComboBox.ObjectCollection
    {
        public UIComboBoxItemCollection(UIComboBox owner) : base(owner) { }

        /// <summary>Adds an item showing the text for the value; returns its index.</summary>
        public int Add(string text, object value) { return Add(new UIComboBoxItem(value) { Text = text }); }
    }
}
