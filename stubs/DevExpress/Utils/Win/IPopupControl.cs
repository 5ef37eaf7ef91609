// Stands in for DevExpress.Utils.Win.IPopupControl (outside code that can't be had): an editor with a drop-down
// window (the window its popup handlers add buttons to).
namespace DevExpress.Utils.Win
{
    public interface IPopupControl
    {
        System.Windows.Forms.Control PopupWindow { get; }
    }
}
