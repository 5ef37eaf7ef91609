// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox (outside code that can't be had): an
// ImageComboBoxEdit's settings; the entries are the box's own list, the image lists are kept.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemImageComboBox : RepositoryItemTextEdit, System.ComponentModel.ISupportInitialize
    {
        private readonly ImageComboBoxEdit owner;
        private readonly DevExpress.XtraEditors.Controls.EditorButtonCollection buttons = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        internal RepositoryItemImageComboBox(ImageComboBoxEdit owner) { this.owner = owner; }

        /// <summary>The entries offered (ImageComboBoxItem).</summary>
        public System.Windows.Forms.ComboBox.ObjectCollection Items { get { return owner.Items; } }

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get { return buttons; } }

        public object LargeImages { get; set; }

        public object SmallImages { get; set; }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
