// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit (outside code that can't be had): a
// LookUpEdit's settings; the data source and its value/display columns are the drop-down list's own.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemLookUpEdit : RepositoryItemTextEdit
    {
        private readonly LookUpEdit owner;
        private readonly DevExpress.XtraEditors.Controls.EditorButtonCollection buttons = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        internal RepositoryItemLookUpEdit(LookUpEdit owner) { this.owner = owner; }

        /// <summary>The rows offered (a DataTable, a list ...).</summary>
        public object DataSource
        {
            get { return owner.DataSource; }
            set { owner.DataSource = value; }
        }

        /// <summary>The column whose value is the editor's EditValue.</summary>
        public string ValueMember
        {
            get { return owner.ValueMember; }
            set { owner.ValueMember = value ?? string.Empty; }
        }

        /// <summary>The column shown.</summary>
        public string DisplayMember
        {
            get { return owner.DisplayMember; }
            set { owner.DisplayMember = value ?? string.Empty; }
        }

        /// <summary>HideTextEditor / DisableTextEditor: only the listed entries can be picked; Standard: text can be typed.</summary>
        public DevExpress.XtraEditors.Controls.TextEditStyles TextEditStyle
        {
            get
            {
                return owner.DropDownStyle == System.Windows.Forms.ComboBoxStyle.DropDownList
                    ? DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                    : DevExpress.XtraEditors.Controls.TextEditStyles.Standard;
            }
            set
            {
                owner.DropDownStyle = value == DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                    ? System.Windows.Forms.ComboBoxStyle.DropDown
                    : System.Windows.Forms.ComboBoxStyle.DropDownList;
            }
        }

        /// <summary>True: typed text that matches no entry becomes the EditValue.</summary>
        public DevExpress.Utils.DefaultBoolean AcceptEditorTextAsNewValue { get; set; } = DevExpress.Utils.DefaultBoolean.Default;

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get { return buttons; } }

        public DevExpress.XtraEditors.Controls.BorderStyles ButtonsStyle { get; set; }

        public DevExpress.XtraEditors.Controls.SearchMode SearchMode { get; set; }

        public bool ShowHeader { get; set; } = true;

        public bool ShowFooter { get; set; } = true;

        /// <summary>The width of the drop-down list.</summary>
        public int PopupWidth
        {
            get { return owner.DropDownWidth; }
            set { if (value > 0) owner.DropDownWidth = value; }
        }
    }
}
