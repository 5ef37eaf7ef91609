// Stands in for DevExpress.XtraEditors.ToggleSwitch (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ToggleSwitch : System.Windows.Forms.CheckBox
    {
    }
}
