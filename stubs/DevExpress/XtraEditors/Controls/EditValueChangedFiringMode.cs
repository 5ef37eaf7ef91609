// Stands in for DevExpress.XtraEditors.Controls.EditValueChangedFiringMode: when an editor raises EditValueChanged.
namespace DevExpress.XtraEditors.Controls
{
    public enum EditValueChangedFiringMode
    {
        Default,
        Buffered
    }
}
