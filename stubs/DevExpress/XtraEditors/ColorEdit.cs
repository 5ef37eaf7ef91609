// Stands in for DevExpress.XtraEditors.ColorEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ColorEdit : System.Windows.Forms.ComboBox
    {
    }
}
