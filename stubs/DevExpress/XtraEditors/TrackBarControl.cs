// Stands in for DevExpress.XtraEditors.TrackBarControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class TrackBarControl : System.Windows.Forms.TrackBar
    {
    }
}
