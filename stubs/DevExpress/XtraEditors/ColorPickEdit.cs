// Stands in for DevExpress.XtraEditors.ColorPickEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ColorPickEdit : System.Windows.Forms.ComboBox
    {
        public event System.EventHandler EditValueChanged;

        private readonly DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit properties = new DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit();

        /// <summary>The editor's settings (automatic colour, buttons, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit Properties { get { return properties; } }

    }
}
