// Stands in for DevExpress.XtraEditors.ImageComboBoxEdit (outside code that can't be had): a combo box of
// ImageComboBoxItem entries; EditValue is the picked entry's Value.
namespace DevExpress.XtraEditors
{
    public class ImageComboBoxEdit : System.Windows.Forms.ComboBox
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox properties;

        public ImageComboBoxEdit() { DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList; }

        public DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox(this)); }
        }

        /// <summary>The picked entry's value; setting it picks the entry of that value (none when no entry has it).</summary>
        public object EditValue
        {
            get
            {
                var item = SelectedItem as DevExpress.XtraEditors.Controls.ImageComboBoxItem;
                return item == null ? SelectedItem : item.Value;
            }
            set
            {
                for (int i = 0; i < Items.Count; i++)
                {
                    var item = Items[i] as DevExpress.XtraEditors.Controls.ImageComboBoxItem;
                    if (item != null && object.Equals(item.Value, value)) { SelectedIndex = i; return; }
                }
                SelectedIndex = -1;
            }
        }
    }
}
