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
    }
}
