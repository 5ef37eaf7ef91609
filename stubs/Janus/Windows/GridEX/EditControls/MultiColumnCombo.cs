// Stands in for Janus.Windows.GridEX.EditControls.MultiColumnCombo (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX.EditControls
{
    public class MultiColumnCombo : System.Windows.Forms.ComboBox, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(); }

        /// <summary>The layout of the drop-down's grid.</summary>
        public Janus.Windows.GridEX.GridEXLayout DesignTimeLayout { get; set; }

        /// <summary>The field of the data source whose values the combo lists and gives as its Value.</summary>
        public string DataMember
        {
            get { return DisplayMember; }
            set { DisplayMember = value; ValueMember = value; }
        }

        /// <summary>The value chosen: the selected item's value, else the text typed; setting it selects the item
        /// with that text, or shows the value as text.</summary>
        public object Value
        {
            get { return SelectedIndex >= 0 && !string.IsNullOrEmpty(ValueMember) ? SelectedValue : (object)Text; }
            set
            {
                string text = value == null || value is System.DBNull ? "" : System.Convert.ToString(value);
                int index = FindStringExact(text);
                if (index >= 0) SelectedIndex = index; else Text = text;
            }
        }

        /// <summary>The alignment of the text, kept as set.</summary>
        public Janus.Windows.GridEX.TextAlignment TextAlignment { get; set; }
    }
}
