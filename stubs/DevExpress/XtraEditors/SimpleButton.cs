// Stands in for DevExpress.XtraEditors.SimpleButton (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class SimpleButton : System.Windows.Forms.Button
    {
    }
}
