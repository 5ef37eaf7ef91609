// Stands in for DevExpress.XtraEditors.HyperLinkEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class HyperLinkEdit : System.Windows.Forms.TextBox
    {
        public event System.EventHandler<DevExpress.XtraEditors.Controls.OpenLinkEventArgs> OpenLink;

        private DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit properties;

        /// <summary>The editor's settings (link colour, border, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit Properties
        {
            get { return properties ?? (properties = new DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit(this)); }
        }

        /// <summary>The shown link text (null sets it empty).</summary>
        public object EditValue
        {
            get { return Text; }
            set { Text = value == null || value is System.DBNull ? string.Empty : System.Convert.ToString(value); }
        }

    }
}
