// Stands in for DevExpress.XtraEditors.DateEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class DateEdit : System.Windows.Forms.DateTimePicker
    {
    }
}
