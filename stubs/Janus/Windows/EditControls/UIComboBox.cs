// Stands in for Janus.Windows.EditControls.UIComboBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIComboBox : UIComboBase
    {

        /// <summary>Raised when another item is selected.</summary>
        public event System.EventHandler SelectedItemChanged;

        protected override void OnSelectedIndexChanged(System.EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (SelectedItemChanged != null)
                SelectedItemChanged(this, e);
        }

        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }

        /// <summary>The border drawn round the box, as set.</summary>
        public Janus.Windows.UI.BorderStyle BorderStyle { get; set; }

        /// <summary>The font of the drop-down list, as set.</summary>
        public System.Drawing.Font DropListFont { get; set; }

        /// <summary>The list of the data source the combo box shows.</summary>
        public string DataMember { get; set; }

        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }

        /// <summary>Where the text is aligned in the box (drawn by the control; kept here).</summary>
        public TextAlignment TextAlignment { get; set; }

        private UIComboBoxItemCollection items;

        /// <summary>The combo box's items (the WinForms list, with Add(text, value)).</summary>
        public new UIComboBoxItemCollection Items { get { return items ?? (items = new UIComboBoxItemCollection(this)); } }

        /// <summary>The selected item's value (a UIComboBoxItem's Value, else the item); setting it selects the item of
        /// that value (numbers and enum values compare by number). With a data source, the WinForms value member's.</summary>
        public new object SelectedValue
        {
            get
            {
                if (DataSource != null) return base.SelectedValue;
                UIComboBoxItem item = SelectedItem as UIComboBoxItem;
                return item != null ? item.Value : SelectedItem;
            }
            set
            {
                if (DataSource != null) { base.SelectedValue = value; return; }
                for (int i = 0; i < Items.Count; i++)
                {
                    UIComboBoxItem item = Items[i] as UIComboBoxItem;
                    if (SameValue(item != null ? item.Value : Items[i], value)) { SelectedIndex = i; return; }
                }
                SelectedIndex = -1;
            }
        }

        private static bool SameValue(object a, object b)
        {
            if (Equals(a, b)) return true;
            if (a == null || b == null || a is string || b is string || a is bool || b is bool) return false;
            if (!(a is System.IConvertible) || !(b is System.IConvertible)) return false;
            try { return System.Convert.ToDecimal(a) == System.Convert.ToDecimal(b); }
            catch (System.Exception) { return false; }
        }
    }
}
