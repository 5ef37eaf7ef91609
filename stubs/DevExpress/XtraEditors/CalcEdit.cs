// Stands in for DevExpress.XtraEditors.CalcEdit (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class CalcEdit : System.Windows.Forms.TextBox
    {
    }
}
