// Stands in for DevExpress.XtraEditors.CheckedComboBoxEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class CheckedComboBoxEdit
    {
    }
}
