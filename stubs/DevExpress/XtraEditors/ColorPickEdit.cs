// Stands in for DevExpress.XtraEditors.ColorPickEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ColorPickEdit : System.Windows.Forms.ComboBox
    {
        public event System.EventHandler EditValueChanged;

    }
}
