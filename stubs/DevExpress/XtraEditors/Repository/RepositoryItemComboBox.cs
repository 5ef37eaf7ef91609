// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemComboBox (outside code that can't be had): a
// ComboBoxEdit's settings; the entries are the box's own list, a hidden text editor allows only listed entries.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemComboBox : RepositoryItemTextEdit
    {
        private readonly ComboBoxEdit owner;
        private readonly DevExpress.XtraEditors.Controls.EditorButtonCollection buttons = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        internal RepositoryItemComboBox(ComboBoxEdit owner) { this.owner = owner; }

        /// <summary>The entries offered.</summary>
        public System.Windows.Forms.ComboBox.ObjectCollection Items { get { return owner.Items; } }

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get { return buttons; } }

        public DevExpress.XtraEditors.Controls.TextEditStyles TextEditStyle
        {
            get
            {
                return owner.DropDownStyle == System.Windows.Forms.ComboBoxStyle.DropDownList
                    ? DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                    : DevExpress.XtraEditors.Controls.TextEditStyles.Standard;
            }
            set
            {
                owner.DropDownStyle = value == DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                    ? System.Windows.Forms.ComboBoxStyle.DropDown
                    : System.Windows.Forms.ComboBoxStyle.DropDownList;
            }
        }
    }
}
