// Stands in for DevExpress.XtraEditors.TextEdit (outside code that can't be had): a text box with DevExpress' settings object.
namespace DevExpress.XtraEditors
{
    public class TextEdit : System.Windows.Forms.TextBox
    {
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit properties;

        /// <summary>The editor's settings (password character, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemTextEdit Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit(this)); }
        }

        /// <summary>The shown text (null sets it empty).</summary>
        public object EditValue
        {
            get { return Text; }
            set { Text = value == null || value is System.DBNull ? string.Empty : System.Convert.ToString(value); }
        }
    }
}
