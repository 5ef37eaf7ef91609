// Stands in for DevExpress.XtraEditors.Controls.PaintStyles (outside code that can't be had): how a button is drawn
// (Light: without a border until the mouse is over it).
namespace DevExpress.XtraEditors.Controls
{
    public enum PaintStyles { Default, Light }
}
