// Stands in for DevExpress.XtraReports.UserDesigner.RecentlyUsedItemsComboBox (outside code that can't be had): the designer's font list editor settings.
namespace DevExpress.XtraReports.UserDesigner
{
    public class RecentlyUsedItemsComboBox : DevExpress.XtraEditors.Repository.RepositoryItem
    {
        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get; } = new DevExpress.XtraEditors.Controls.EditorButtonCollection();
        public int DropDownRows { get; set; } = 7;
    }
}
