// Stands in for DevExpress.XtraEditors.LookUpEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class LookUpEdit : System.Windows.Forms.ComboBox
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit properties;

        /// <summary>The editor's settings (data source, value and display columns, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit(this)); }
        }

        /// <summary>The picked entry's value (its ValueMember column); typed text when no entry matches and
        /// the text may be kept (AcceptEditorTextAsNewValue); null when empty.</summary>
        public object EditValue
        {
            get
            {
                if (SelectedIndex >= 0)
                    return string.IsNullOrEmpty(ValueMember) ? SelectedItem : SelectedValue;
                if (DropDownStyle != System.Windows.Forms.ComboBoxStyle.DropDownList && Text.Length > 0)
                    return Text;
                return null;
            }
            set
            {
                if (value == null || value is System.DBNull) { SelectedIndex = -1; Text = string.Empty; return; }
                if (DataSource != null && !string.IsNullOrEmpty(ValueMember))
                    SelectedValue = value;
                else
                    SelectedIndex = Items.IndexOf(value);
                if (SelectedIndex < 0 && DropDownStyle != System.Windows.Forms.ComboBoxStyle.DropDownList)
                    Text = System.Convert.ToString(value);
            }
        }

        /// <summary>Raised when another entry is picked.</summary>
        public event System.EventHandler EditValueChanged;

        protected override void OnSelectedIndexChanged(System.EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (EditValueChanged != null) EditValueChanged(this, e);
        }

        /// <summary>The data source row of the picked entry (a DataRowView for a DataTable), null when none.</summary>
        public object GetSelectedDataRow()
        {
            return SelectedIndex >= 0 ? SelectedItem : null;
        }
    }
}
