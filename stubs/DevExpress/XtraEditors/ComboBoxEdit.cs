// Stands in for DevExpress.XtraEditors.ComboBoxEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ComboBoxEdit : System.Windows.Forms.ComboBox
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemComboBox properties;

        /// <summary>The editor's settings (the entries, text editing, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemComboBox Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemComboBox(this)); }
        }

        /// <summary>The edited value: the selected entry (else the text); set, it selects the equal entry or shows the value as text.</summary>
        public object EditValue
        {
            get { return SelectedItem ?? Text; }
            set
            {
                int index = value == null ? -1 : Items.IndexOf(value);
                if (index >= 0) { SelectedIndex = index; return; }
                SelectedIndex = -1;
                Text = value == null || value is System.DBNull ? string.Empty : System.Convert.ToString(value);
            }
        }
    }
}
