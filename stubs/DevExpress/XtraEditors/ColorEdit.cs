// Stands in for DevExpress.XtraEditors.ColorEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ColorEdit : System.Windows.Forms.ComboBox
    {
        private readonly DevExpress.XtraEditors.Repository.RepositoryItemColorEdit properties = new DevExpress.XtraEditors.Repository.RepositoryItemColorEdit();

        /// <summary>The editor's settings (buttons).</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemColorEdit Properties { get { return properties; } }

        private System.Drawing.Color color = System.Drawing.Color.Empty;

        /// <summary>The colour chosen; its name is the editor's text.</summary>
        public System.Drawing.Color Color
        {
            get { return color; }
            set
            {
                color = value;
                Text = value.IsEmpty ? "" : value.Name;
                if (EditValueChanged != null) EditValueChanged(this, System.EventArgs.Empty);
            }
        }

        /// <summary>The colour chosen, as an object (a Color; null or anything else is no colour).</summary>
        public object EditValue
        {
            get { return color; }
            set { Color = value is System.Drawing.Color ? (System.Drawing.Color)value : System.Drawing.Color.Empty; }
        }

        public event System.EventHandler EditValueChanged;
    }
}
