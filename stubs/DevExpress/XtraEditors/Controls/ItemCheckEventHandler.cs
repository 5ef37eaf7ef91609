// Stands in for DevExpress.XtraEditors.Controls.ItemCheckEventHandler (outside code that can't be had).
namespace DevExpress.XtraEditors.Controls
{
    public delegate void ItemCheckEventHandler(object sender, ItemCheckEventArgs e);
}
