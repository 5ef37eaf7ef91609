// Stands in for DevExpress.XtraEditors.Repository.ClearButton (outside code that can't be had): a search box's clear button.
namespace DevExpress.XtraEditors.Repository
{
    public class ClearButton : DevExpress.XtraEditors.Controls.EditorButton
    {
    }
}
