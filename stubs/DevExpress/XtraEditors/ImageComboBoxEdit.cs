// Stands in for DevExpress.XtraEditors.ImageComboBoxEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ImageComboBoxEdit : System.Windows.Forms.ComboBox
    {
    }
}
