// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit (outside code that can't be had): a
// HyperLinkEdit's settings; the link colour is the box's text colour, a hidden/disabled text editor makes it read-only.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemHyperLinkEdit : RepositoryItemTextEdit, System.ComponentModel.ISupportInitialize
    {
        private readonly HyperLinkEdit owner;

        internal RepositoryItemHyperLinkEdit(HyperLinkEdit owner) { this.owner = owner; }

        public System.Drawing.Color LinkColor
        {
            get { return owner.ForeColor; }
            set { owner.ForeColor = value; }
        }

        public DevExpress.XtraEditors.Controls.TextEditStyles TextEditStyle
        {
            get { return owner.ReadOnly ? DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor : DevExpress.XtraEditors.Controls.TextEditStyles.Standard; }
            set { owner.ReadOnly = value != DevExpress.XtraEditors.Controls.TextEditStyles.Standard; }
        }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
