// Stands in for DevExpress.XtraEditors.ColorPickEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ColorPickEdit : System.Windows.Forms.ComboBox
    {
        public event System.EventHandler EditValueChanged;

        private readonly DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit properties = new DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit();

        /// <summary>The editor's settings (automatic colour, buttons, ...).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit Properties { get { return properties; } }

        private System.Drawing.Color color = System.Drawing.Color.Empty;

        /// <summary>The picked colour (shown by its name); a change raises EditValueChanged.</summary>
        public System.Drawing.Color Color
        {
            get { return color; }
            set
            {
                if (color == value) return;
                color = value;
                Text = color.IsEmpty ? string.Empty : color.Name;
                if (EditValueChanged != null) EditValueChanged(this, System.EventArgs.Empty);
            }
        }

        /// <summary>The picked colour as an object (a Color; null or DBNull empties it).</summary>
        public object EditValue
        {
            get { return color; }
            set { Color = value is System.Drawing.Color ? (System.Drawing.Color)value : System.Drawing.Color.Empty; }
        }

    }
}
