// Stands in for DevExpress.XtraEditors.TimeSpanEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class TimeSpanEdit
    {
    }
}
